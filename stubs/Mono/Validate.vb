' Stand-in for Form.Validate on frmTirada under Mono, whose ContainerControl.Validate is not
' implemented (it only writes a warning), and whose boxes, once their data source is replaced,
' no longer write their text back when validated: the save buttons call Me.Validate() so that the
' text being edited reaches its row before Update. Mono's BindingNavigator also moves without
' validating first (.NET's validates the active control), so each navigator's buttons validate
' here: these handlers are attached with the buttons, before the navigators attach their own.

Partial Public Class frmTirada

    Public Shadows Function Validate() As Boolean
        ' Writing one box refreshes the others from their row, so every text is read first.
        Dim edits = Controls.OfType(Of TextBox)().Select(Function(box) New With {box, box.Text}).ToList
        For Each edit In edits
            edit.box.Text = edit.Text
            For Each field As Binding In edit.box.DataBindings
                field.WriteValue()
            Next
        Next
        Return True
    End Function

    Private Sub Navigator_Moving(sender As Object, e As EventArgs) Handles BindingNavigatorMoveFirstItem.Click, BindingNavigatorMovePreviousItem.Click, BindingNavigatorMoveNextItem.Click, BindingNavigatorMoveLastItem.Click, ToolStripButton1.Click, ToolStripButton2.Click, ToolStripButton3.Click, ToolStripButton4.Click
        Validate()
    End Sub

End Class
