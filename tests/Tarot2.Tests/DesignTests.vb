''' <summary>
''' Checks the design mode. Place starts a design from its menu item and clicks the pile once per
''' card. The tests then drag, align and delete cards with raised mouse events, and save the design
''' through Guardar. Guardar's answers come in a fixed order: the InputBox name, an action on the
''' reading window, then the messages.
''' </summary>
Public Class DesignTests

    ''' <summary>Starts a design and places count cards by clicking on the pile.</summary>
    Private Shared Sub Place(count As Integer, ParamArray answersToDesign() As Object)
        ' When a design is already in progress, the menu asks first (DESIGN_ALREADY), and the
        ' caller's answers reply to that question.
        Click(Board.mnuTiradaDiseño, answersToDesign)
        For i = 1 To count
            ClickOn(Board.pbMonton, MouseButtons.Left)
        Next
    End Sub

    <Fact>
    Public Sub ClicksOnThePileAddUpTo22CardsThatAreDraggedAlignedAndDeleted()
        Start()
        ' Twenty-three clicks are made, but only 22 cards are placed.
        Place(23)
        Assert.Equal(22, Cards.Length)
        Assert.Equal(Tablero.Mode.Desing, Board.modo)
        ' Answering "Yes" clears the old design, so the three new clicks leave exactly three
        ' cards, as the deletion below confirms.
        Place(3, "Yes")
        Assert.Contains(Tarot_2.My.Resources.Text.DESIGN_ALREADY, LastDialog)
        Dim placed = Cards()
        Run(Sub()
                For Each drag In {New With {.Card = placed(0), .X = 200, .Y = 300}, New With {.Card = placed(1), .X = 420, .Y = 310}, New With {.Card = placed(2), .X = 430, .Y = 500}}
                    Dim start = drag.Card.Location
                    Mouse(drag.Card, "MouseDown")
                    Mouse(drag.Card, "MouseMove")
                    ' The card moves by the pointer's offset from the press at (5, 5); for a card
                    ' at (100, 50) dragged to (200, 300), the move goes to (105, 255).
                    Mouse(drag.Card, "MouseMove", x:=5 + drag.X - start.X, y:=5 + drag.Y - start.Y)
                    Mouse(drag.Card, "MouseUp")
                Next
            End Sub)
        Assert.Equal(New Point(420, 310), placed(1).Location)
        ' The card menu aligns the current card with the nearest card on its left and above it.
        Run(Sub() Mouse(placed(2), "MouseDown"))
        Click(Board.mnuCartaAlinear)
        ' Card 1, which lies to the left of and above card 2, gives card 2 both of its
        ' coordinates.
        Assert.Equal(New Point(420, 310), placed(2).Location)
        ' Deleting card 2 leaves the others, numbered 1 and 2.
        Run(Sub() Mouse(placed(1), "MouseDown"))
        Click(Board.mnuEliminar)
        Assert.Equal({placed(0), placed(2)}, Cards)
        ' The remaining cards are renumbered, so the card named "3" becomes "2".
        Assert.Equal("2", placed(2).Name)
    End Sub

    <Fact>
    Public Sub GuardarCreatesTheSpreadTableAddsItToTheMenuAndDefinesItsPositions()
        Start()
        Place(2)
        Dim placed = Cards()
        ' This writes the explanation of position 1, moves to position 2, writes its explanation
        ' and saves both before closing the reading window.
        Dim define As Action(Of Form) = Sub(reading)
                                            Dim f = CType(reading, frmTirada)
                                            f.txtExplicacion.Text = "El comienzo"
                                            f.BindingNavigatorMoveNextItem.PerformClick()
                                            f.txtExplicacion.Text = "El final"
                                            f.btnSaveTirada.PerformClick()
                                            f.Close()
                                        End Sub
        ' The answers are the InputBox name, the reading window action and the success message, in
        ' that order.
        Click(Board.mnuTarotGuardar, "text:Prueba Nueva", define, "OK")
        Assert.Contains(String.Format(Tarot_2.My.Resources.Text.SAVE_DESING_SUCCESS, "PRUEBA NUEVA"), LastDialog)
        ' The spread's table is named with a T before the upper-cased name.
        Dim table = Board.GetDataTable(Nothing, Nothing, "SELECT * FROM [TPRUEBA NUEVA] ORDER BY POSICION")
        Assert.Equal({placed(0).Location.X, placed(1).Location.X}, table.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("X"))))
        Assert.Equal({"El comienzo", "El final"}, table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("EXPLICACION"))))
        Assert.Contains("Prueba Nueva", Ui(Function() Board.mnuTirada.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToList))
        ' Saving clears the placed cards from the board.
        Assert.Empty(Cards)
        ' The same name again is refused.
        Place(1)
        Click(Board.mnuTarotGuardar, "text:prueba nueva", "OK")
        Assert.Contains(String.Format(Tarot_2.My.Resources.Text.SET_ALREADY_EXIST, "PRUEBA NUEVA"), LastDialog)
        ' A second design in the same sitting starts unsaved, so closing its window asks first.
        Click(Board.mnuTarotGuardar, "text:Segunda", New Action(Of Form)(Sub(reading) reading.Close()), "Yes", "OK")
        ' The close question is the dialog before last, because the final "OK" comes after it.
        Assert.Contains(String.Format(Tarot_2.My.Resources.Text.READING_CLOSE_SETDEFINITIONS, "SEGUNDA"), Dialogs(Dialogs.Count - 2))
    End Sub

End Class
