Namespace ListViewEmbeddedControls

    ''' <summary>
    ''' A ListView that shows a control inside one of its cells: frmAddNewDocs puts a link beside
    ''' each file that removes the file's row. A control follows its row while the list is drawn and
    ''' goes when its row is removed.
    ''' </summary>
    Public Class ListViewEx
        Inherits System.Windows.Forms.ListView

        Private Const WM_PAINT As Integer = &HF

        Private Class EmbeddedControl
            Public Control As System.Windows.Forms.Control
            Public Column As Integer
            Public Item As System.Windows.Forms.ListViewItem
        End Class

        Private ReadOnly embeddedControls As New List(Of EmbeddedControl)

        ''' <summary>
        ''' Shows c in the cell at column col of the row'th item.
        ''' </summary>
        Public Sub AddEmbeddedControl(ByVal c As System.Windows.Forms.Control, ByVal col As Integer, ByVal row As Integer)
            embeddedControls.Add(New EmbeddedControl With {.Control = c, .Column = col, .Item = Me.Items(row)})
            Me.Controls.Add(c)
            PlaceEmbeddedControls()
        End Sub

        Private Sub PlaceEmbeddedControls()
            For Each ec In embeddedControls.ToArray()
                If ec.Item.ListView IsNot Me Then
                    ' The row was removed: its control goes with it.
                    embeddedControls.Remove(ec)
                    Me.Controls.Remove(ec.Control)
                    ec.Control.Dispose()
                Else
                    Dim rowBounds As Rectangle = ec.Item.Bounds
                    Dim left As Integer = rowBounds.Left
                    For i As Integer = 0 To ec.Column - 1
                        left += Me.Columns(i).Width
                    Next
                    Dim cell As New Rectangle(left, rowBounds.Top, Me.Columns(ec.Column).Width, rowBounds.Height)
                    If ec.Control.Bounds <> cell Then ec.Control.Bounds = cell
                End If
            Next
        End Sub

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            If m.Msg = WM_PAINT Then PlaceEmbeddedControls()
            MyBase.WndProc(m)
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs)
            MyBase.OnColumnWidthChanged(e)
            PlaceEmbeddedControls()
        End Sub
    End Class

End Namespace
