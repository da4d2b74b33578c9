Imports System.IO
Imports System.Collections.Generic

''' <summary>
''' Reads an INI file as the Windows profile functions do: [section] and key=value lines,
''' names compared without case, values trimmed, ; comment lines skipped.
''' </summary>
Public Class PrivateProfile
    Private ReadOnly Sections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
    Private CurrentSection As String = ""

    Public Sub New(ByVal Filename As String)
        If Not File.Exists(Filename) Then Exit Sub
        Dim Section As Dictionary(Of String, String) = Nothing
        For Each Line As String In File.ReadAllLines(Filename)
            Line = Line.Trim()
            If Line.StartsWith("[") And Line.EndsWith("]") Then
                Dim Name As String = Line.Substring(1, Line.Length - 2).Trim()
                If Not Sections.TryGetValue(Name, Section) Then
                    Section = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    Sections.Add(Name, Section)
                End If
            ElseIf Not IsNothing(Section) And Not Line.StartsWith(";") And Line.IndexOf("=") > 0 Then
                Dim Key As String = Line.Substring(0, Line.IndexOf("=")).Trim()
                If Not Section.ContainsKey(Key) Then Section.Add(Key, Line.Substring(Line.IndexOf("=") + 1).Trim())
            End If
        Next
    End Sub

    ''' <summary>
    ''' Chooses the section that GetString reads when it is given an empty section name.
    ''' </summary>
    Public Sub SeekSection(ByVal Section As String)
        CurrentSection = Section
    End Sub

    Public Function GetString(ByVal Key As String, ByVal [Default] As String, ByVal Section As String) As String
        If Section = "" Then Section = CurrentSection
        Dim Keys As Dictionary(Of String, String) = Nothing
        Dim Value As String = Nothing
        If Sections.TryGetValue(Section, Keys) AndAlso Keys.TryGetValue(Key, Value) Then Return Value
        Return [Default]
    End Function
End Class
