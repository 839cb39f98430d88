' Stand-in for VSTO's custom task panes (Microsoft.Office.Tools.CustomTaskPaneCollection, CustomTaskPane): VSTO
' can't be had here. A pane holds a UserControl; the program that plays Excel (stubs/ExcelHost) docks the visible
' ones beside the sheet.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Tools

    Public Class CustomTaskPaneCollection
        Implements IDisposable, IEnumerable

        Private ReadOnly _panes As New List(Of CustomTaskPane)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _panes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As CustomTaskPane
            Get
                Return _panes(index)
            End Get
        End Property

        ''' <summary>A new pane, hidden until made Visible, showing control under title.</summary>
        Public Function Add(control As UserControl, title As String, Optional window As Object = Nothing) As CustomTaskPane
            Dim pane As New CustomTaskPane(Me, control, title, window)
            _panes.Add(pane)
            Return pane
        End Function

        Public Function Remove(customTaskPane As CustomTaskPane) As Boolean
            If Not _panes.Contains(customTaskPane) Then Return False
            customTaskPane.Dispose()
            Return True
        End Function

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _panes.ToList().GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each pane In _panes.ToList()
                pane.Dispose()
            Next
        End Sub

        Friend ReadOnly Property Panes As List(Of CustomTaskPane)
            Get
                Return _panes
            End Get
        End Property

        Friend Sub Forget(pane As CustomTaskPane)
            _panes.Remove(pane)
        End Sub

    End Class

    Public Class CustomTaskPane
        Implements IDisposable

        Public Event VisibleChanged As EventHandler
        Public Event DockPositionChanged As EventHandler

        Private ReadOnly _owner As CustomTaskPaneCollection
        Private ReadOnly _control As UserControl
        Private ReadOnly _title As String
        Private ReadOnly _window As Object
        Private _visible As Boolean
        Private _dock As MsoCTPDockPosition = MsoCTPDockPosition.msoCTPDockPositionRight
        Private _disposed As Boolean

        Friend Sub New(owner As CustomTaskPaneCollection, control As UserControl, title As String, window As Object)
            _owner = owner
            _control = control
            _title = title
            _window = window
        End Sub

        Public ReadOnly Property Control As UserControl
            Get
                Return _control
            End Get
        End Property

        Public ReadOnly Property Title As String
            Get
                Return _title
            End Get
        End Property

        Public ReadOnly Property Window As Object
            Get
                Return _window
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                CheckAlive()
                Return _visible
            End Get
            Set(value As Boolean)
                CheckAlive()
                If value = _visible Then Return
                _visible = value
                RaiseEvent VisibleChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property DockPosition As MsoCTPDockPosition
            Get
                ' Unlike the Visible getter, this getter and DockPositionRestrict skip CheckAlive,
                ' so a disposed pane still answers them in this stub; VSTO throws
                ' ObjectDisposedException for any use of a disposed pane.
                Return _dock
            End Get
            Set(value As MsoCTPDockPosition)
                CheckAlive()
                If DockPositionRestrict = MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNoChange AndAlso value <> _dock Then
                    Throw New InvalidOperationException("The dock position of this task pane can't be changed.")
                End If
                _dock = value
                RaiseEvent DockPositionChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property DockPositionRestrict As MsoCTPDockPositionRestrict

        ''' <summary>The pane's width in pixels (for a pane docked left or right).</summary>
        Public Property Width As Integer = 200

        ''' <summary>The pane's height in pixels (for a pane docked at the top or bottom).</summary>
        Public Property Height As Integer = 200

        ''' <summary>Disposes the pane and its control; using it afterwards fails, as in VSTO.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If _disposed Then Return
            _disposed = True
            _visible = False
            _owner.Forget(Me)
            _control.Dispose()
        End Sub

        Private Sub CheckAlive()
            If _disposed Then Throw New ObjectDisposedException("CustomTaskPane")
        End Sub

    End Class

End Namespace
