Imports System.Reflection

Public Class Form1Tests
    ''' <summary>
    ''' Calls one of Form1's private methods.
    ''' </summary>
    Friend Shared Function Run(ByVal Form As Form1, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return GetType(Form1).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, Args)
    End Function

    Private Shared Function Describe(ByVal Node As TreeNode) As String
        Dim Children As New List(Of String)
        For Each Child As TreeNode In Node.Nodes
            Children.Add(Describe(Child))
        Next
        Return Node.Text & Node.ImageIndex & If(Children.Count = 0, "", "(" & String.Join(" ", Children) & ")")
    End Function

    <Fact>
    Public Sub LoadUCIFillsTheTreeAsImagesTxtSays()
        Using Form As New Form1()
            Run(Form, "LoadUCI", WriteFile(Build()))
            Dim Pack As TreeNode = Assert.Single(Form.ImageTree.Nodes.Cast(Of TreeNode))
            Assert.Equal("Menu0(Background3 Icons1(Music3 Settings2(Normal3 Selected3)))", Describe(Pack))
            Dim Images() As UCI.ImageContainer = CType(Pack.Tag, UCI.ImagePack).Images
            Assert.Same(Images(0), Pack.Nodes(0).Tag)
            Assert.Same(Images(3), Pack.Nodes(1).Nodes(1).Nodes(1).Tag)
            Assert.Equal(Author, Form.AuthorBox.Text)
        End Using
    End Sub
End Class
