''' <summary>
''' Reorders list items, or moves or copies them between lists, by dragging their text. A mouse
''' press records the row under the cursor, and moving onto another row with the left button held
''' starts a drag. The receiving list's drag handlers draw a marker line at the insertion point and
''' insert the text there. After a move, the source row is removed, with its index adjusted if the
''' drop landed above it in the same list.
''' </summary>
Public Class ListBoxDD
    Inherits ListBox

    Dim iDragItemIndex As Integer = -1 ' Zeile, die der Maus zugrundeliegt
    Dim iDropItemIndex As Integer = -1 ' eigegebene Zeile
    ''' <summary>
    ''' Y coordinate of the marker line currently on screen; any negative value means none is drawn,
    ''' and drag-enter resets it to -1.
    ''' </summary>
    Dim iLastLine As Integer = -4

    Sub New()
        MyBase.New()

    End Sub

    Private Sub DrawVisualQue(ByVal color As Color, ByRef rectangle As Rectangle)
        ' show the drop position
        Dim g As Graphics
        g = Graphics.FromHwnd(Handle)
        Dim p As New Pen(color)
        ' Only the horizontal extent comes from the rectangle, while the height comes from the
        ' field, so erasing relies on iLastLine still holding the old position when this is called
        ' with BackColor.
        g.DrawLine(p, rectangle.X, iLastLine, rectangle.Width, iLastLine)
        p.Dispose()
        g.Dispose()
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim index As Integer
        Dim result As System.Windows.Forms.DragDropEffects
        index = IndexFromPoint(New Point(e.X, e.Y))
        If MouseButtons = Windows.Forms.MouseButtons.Left AndAlso index <> iDragItemIndex AndAlso iDragItemIndex > -1 Then ' wir starten jetzt mit der linken Maustaste
            ' ECHTER Verschiebe-Vorgang
            SelectedIndex = iDragItemIndex ' Row under the cursor gets selected here, as it was a left click.
            iDropItemIndex = -1
            ' DoDragDrop does not return until the drop finishes, so a drop onto this same list
            ' runs OnDragDrop first and sets iDropItemIndex before the result is checked.
            result = DoDragDrop(Items(iDragItemIndex).ToString, DragDropEffects.Copy Or DragDropEffects.Move)
            If result = DragDropEffects.Move Then
                ' correct the DragItem Index
                If iDropItemIndex > -1 AndAlso iDragItemIndex > iDropItemIndex Then
                    iDragItemIndex += 1
                End If
                Items.RemoveAt(iDragItemIndex)
            End If
            iDragItemIndex = SelectedIndex
        Else
            MyBase.OnMouseMove(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        iDragItemIndex = IndexFromPoint(New Point(e.X, e.Y))
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnDragDrop(ByVal e As System.Windows.Forms.DragEventArgs)
        Dim index As Integer
        Dim point As Point
        If e.Effect = DragDropEffects.Move OrElse e.Effect = DragDropEffects.Copy Then
            point = PointToClient(New Point(e.X, e.Y))
            index = IndexFromPoint(point)
            If index > -1 AndAlso index < Items.Count Then
                ' from one listbox to another on a certain drop position
                Items.Insert(index, e.Data.GetData(DataFormats.Text))
                iDropItemIndex = index
            Else ' otherwise 
                index = Items.Add(e.Data.GetData(DataFormats.Text))
            End If
            SelectedIndex = index
        End If
    End Sub

    Protected Overrides Sub OnDragEnter(ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = IIf((ModifierKeys And Keys.Control) <> 0, DragDropEffects.Copy, DragDropEffects.Move)
        Else
            e.Effect = DragDropEffects.None
        End If
        iLastLine = -1
    End Sub

    Protected Overrides Sub OnDragLeave(ByVal e As System.EventArgs)
        If iLastLine > -1 Then
            DrawVisualQue(Me.BackColor, GetItemRectangle(0))
        End If
    End Sub

    Protected Overrides Sub OnDragOver(ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Effect <> DragDropEffects.None Then
            Dim index As Integer
            Dim point As Point
            Dim rectangle As Rectangle
            Dim bLastRow As Boolean

            point = PointToClient(New Point(e.X, e.Y))
            index = IndexFromPoint(point)
            bLastRow = False
            If index < 0 OrElse index >= Items.Count Then
                index = Items.Count - 1
                bLastRow = True
            End If
            ' An empty list has no row to mark, so no line is drawn.
            If index > -1 Then
                rectangle = GetItemRectangle(index)
                If iLastLine > -1 Then
                    ' the last line is eraseable
                    DrawVisualQue(Me.BackColor, rectangle)
                End If
                ' The marker sits at the hovered row's top edge, or under the last row when the
                ' pointer is past the items: a last row at Y 52 with height 13 puts the line at
                ' 65.
                iLastLine = rectangle.Y + IIf(bLastRow, rectangle.Height, 0)
                DrawVisualQue(Me.ForeColor, rectangle)
            End If
            e.Effect = IIf((ModifierKeys And Keys.Control) <> 0, DragDropEffects.Copy, DragDropEffects.Move)
        End If
    End Sub
End Class
