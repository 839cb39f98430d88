' Tracks the open source-document controls and opens new viewer windows for them, placing each on
' a monitor not already in use and sizing it from settings saved per user. AddNew is the main
' path: it builds a viewer, asks FindNextScreenLocation for a position, then
' FindSavedSizeForThisWindow for a size, shows it, and only then adds its control to the list. The
' saved sizes live in dsWindowSizes, which is loaded or created lazily and written back through
' ReadWriteSizeSettings whenever a viewer reports a new size. SourceDocEnumerator walks the same
' list the collection holds.
Imports System.Collections
Imports System.Windows.Forms
Imports System.Drawing

Public Class SourceDocChildCollection
    Implements IEnumerable


    ''' <summary>
    ''' Holds the UCSPVSourceDoc controls; its Count also picks which saved size row a new window
    ''' uses.
    ''' </summary>
    Private arrSDObjects As New ArrayList
    ''' <summary>
    ''' Has one table of rows keyed by Sr, each with a Height, Width and the Handle of the window
    ''' that last took that row; it stays empty until the first sizing call.
    ''' </summary>
    Private dsWindowSizes As New DataSet
    ''' <summary>
    ''' A negative value turns the limit off in Add and AddNew.
    ''' </summary>
    Private MaximumAllowedDocs As Integer = 3
    Private msgBlockNew As String = "You are exceeding maximum allowable document count." & _
        ControlChars.NewLine & "Close any of the existing documents and then try again."



    ReadOnly Property Count() As Integer
        Get
            Return arrSDObjects.Count()
        End Get
    End Property

    Sub Add(ByVal value As UCSPVSourceDoc)
        If Not MaximumAllowedDocs < 0 Then
            ' With the limit at 3, a Count of 3 gives 4 <= 4 and the fourth item is accepted,
            ' while a Count of 4 gives 5 <= 4 and is refused, so up to limit plus one items fit.
            If (Count() + 1) <= (MaximumAllowedDocs + 1) Then
                arrSDObjects.Add(value)
            Else
                MsgBox(msgBlockNew, , "GalleVik")
            End If
        Else
            arrSDObjects.Add(value)
        End If
    End Sub

    Function Contains(ByVal value As UCSPVSourceDoc) As Boolean
        Return arrSDObjects.Contains(value)
    End Function

    Function IndexOf(ByVal value As UCSPVSourceDoc) As Integer
        Return arrSDObjects.IndexOf(value)
    End Function

    Function IndexOf(ByVal value As UCSPVSourceDoc, ByVal startIndex As Integer) As Integer
        Return arrSDObjects.IndexOf(value, startIndex)
    End Function

    Function IndexOf(ByVal value As UCSPVSourceDoc, ByVal startIndex As Integer, ByVal count As Integer) As Integer
        Return arrSDObjects.IndexOf(value, startIndex, count)
    End Function

    Sub Insert(ByVal index As Integer, ByVal value As UCSPVSourceDoc)
        arrSDObjects.Insert(index, value)
    End Sub

    Sub Remove(ByVal value As UCSPVSourceDoc)
        arrSDObjects.Remove(value)
    End Sub
    Sub AddNew(ByVal intShowPageIndex As Integer)
        ' New viewers are opened only when objEMA is not set.
        If Not CommonCode.objEMA Is Nothing Then Exit Sub
        Dim possibleSize As Size
        Dim SDView As SourceDocImageViewerForVW
        If Not MaximumAllowedDocs < 0 Then
            If (Count() + 1) <= (MaximumAllowedDocs + 1) Then
                SDView = New SourceDocImageViewerForVW(intShowPageIndex)
                SDView.StartPosition = FormStartPosition.Manual

                ' Location is set before size because the size check tests whether the saved size
                ' fits on the screen at this new location.
                SDView.Location = FindNextScreenLocation(SDView)
                SDView.Size = FindSavedSizeForThisWindow(SDView)
                SDView.Show()
                ' Adding comes last, because FindSavedSizeForThisWindow reads Count to choose its
                ' row and must see the count before this window joins.
                arrSDObjects.Add(SDView.objSD)
            Else
                MsgBox(msgBlockNew, , "GalleVik")
            End If
        Else
            SDView = New SourceDocImageViewerForVW(intShowPageIndex)
            SDView.StartPosition = FormStartPosition.Manual

            SDView.Location = FindNextScreenLocation(SDView)
            SDView.Size = FindSavedSizeForThisWindow(SDView)
            SDView.Show()

            arrSDObjects.Add(SDView.objSD)
        End If
    End Sub

    Sub Clear()
        arrSDObjects.Clear()
    End Sub

    Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return New SourceDocEnumerator(arrSDObjects)
    End Function

    Public Sub UpdateMyWindowSize(ByVal intHeight As Integer, ByVal intWidth As Integer, ByVal ptrHandle As IntPtr)
        Try
            Dim selDowsizeArray() As Data.DataRow

            ' Finds the row that FindSavedSizeForThisWindow stamped with this window's handle; if
            ' none matches, nothing changes but the file is still rewritten.
            selDowsizeArray = dsWindowSizes.Tables(0).Select("Handle = '" & ptrHandle.ToString() & "'")

            If selDowsizeArray.Length > 0 Then
                selDowsizeArray(0)("Height") = intHeight
                selDowsizeArray(0)("Width") = intWidth
            End If
            ReadWriteSizeSettings(False)
        Catch ex As Exception

        End Try
    End Sub

    Private Function FindNextScreenLocation(ByVal DisplayingForm As Form) As System.Drawing.Point
        Dim scrForDoRenvivan As System.Windows.Forms.Screen = Nothing
        Dim possibleLocation As Drawing.Point
        Try

            ' Collects each distinct screen that already shows another viewer window, leaving out
            ' the form being placed.
            Dim alreadyUscrnArray As New ArrayList
            alreadyUscrnArray.Clear()
            If CommonCode.objEMA Is Nothing Then
                For Each SDCollection As UCSPVSourceDoc In CommonCode.objRENVIVAN.SourceDocChildren
                    If TypeOf SDCollection.ParentForm Is SourceDocImageViewerForVW AndAlso Not DisplayingForm.Equals(SDCollection.ParentForm) Then
                        Dim tempForm As SourceDocImageViewerForVW
                        tempForm = DirectCast(SDCollection.ParentForm, SourceDocImageViewerForVW)
                        If Not alreadyUscrnArray.Contains(Screen.FromControl(tempForm)) Then
                            alreadyUscrnArray.Add(Screen.FromControl(tempForm))
                        End If
                    End If
                Next
            End If
            If CommonCode.objEMA Is Nothing Then
                scrForDoRenvivan = Screen.FromControl(CommonCode.objRENVIVAN)
            End If
            Dim possibleUnusedScreen As Screen = Nothing
            ' Skips the main window's screen; the loop stops at the first other screen with no
            ' viewer, or, if all are taken, ends holding the last non-main screen.
            For Each possibleScreen As Screen In Screen.AllScreens
                If Not scrForDoRenvivan.Equals(possibleScreen) Then
                    possibleUnusedScreen = possibleScreen
                    If Not alreadyUscrnArray.Contains(possibleScreen) Then Exit For
                End If
            Next
            If possibleUnusedScreen Is Nothing Then
                possibleUnusedScreen = Screen.PrimaryScreen
            End If
            possibleLocation = DisplayingForm.Location
            ' Shifts the form's location by the chosen screen's origin, so a form at (10, 10) on a
            ' screen starting at (1920, 0) moves to (1930, 10).
            possibleLocation.Offset(possibleUnusedScreen.Bounds.X, possibleUnusedScreen.Bounds.Y)
            Return possibleLocation


        Catch ex As Exception
            ' Any exception here leaves the form where it already is.
            Return DisplayingForm.Location
        End Try
    End Function
    Private Function FindSavedSizeForThisWindow(ByVal DisplayingForm As Form) As System.Drawing.Size
        Dim possibleSize As Size = DisplayingForm.Size
        Try
            Dim intSrNo As Integer
            Dim selDowsizeArray() As Data.DataRow
            If dsWindowSizes.Tables.Count = 0 Then
                ' When no settings file exists, builds a fresh table of four rows, all set to the
                ' form's current size, and saves it at once.
                If ReadWriteSizeSettings(True) = False Then
                    dsWindowSizes.Tables.Clear()
                    dsWindowSizes.Tables.Add("MultiSDSetting")

                    dsWindowSizes.Tables(0).Columns.Add("Sr", Type.GetType("System.Int32"))
                    dsWindowSizes.Tables(0).Columns.Add("Height", Type.GetType("System.Int32"))
                    dsWindowSizes.Tables(0).Columns.Add("Width", Type.GetType("System.Int32"))
                    dsWindowSizes.Tables(0).Columns.Add("Handle", Type.GetType("System.String"))
                    For Idx As Integer = 1 To 4
                        Dim dr As Data.DataRow = dsWindowSizes.Tables(0).NewRow()
                        dr("Sr") = Idx
                        dr("Height") = DisplayingForm.Height
                        dr("Width") = DisplayingForm.Width
                        dr("Handle") = ""
                        dsWindowSizes.Tables(0).Rows.Add(dr)
                    Next
                    ReadWriteSizeSettings(False)
                End If
            End If
            ' With two documents already open the new window takes row Sr = 3; when Count + 1 has
            ' no row, the form keeps its own size.
            intSrNo = Count() + 1
            selDowsizeArray = dsWindowSizes.Tables(0).Select("Sr = " & intSrNo)
            If selDowsizeArray.Length > 0 Then
                Dim savedSize As New Drawing.Size(CInt(selDowsizeArray(0)("Width")), CInt(selDowsizeArray(0)("Height")))
                ' Stamps the row with this window's handle so UpdateMyWindowSize can later find
                ' it.
                selDowsizeArray(0)("Handle") = DisplayingForm.Handle
                Dim scrForDoRenvivan As Screen = Screen.FromPoint(DisplayingForm.Location)
                Dim possibleLocation As New Rectangle(DisplayingForm.Location.X, DisplayingForm.Location.Y, savedSize.Width, savedSize.Height)
                ' The saved size is used only if a rectangle of that size at the form's location
                ' fits wholly inside the screen containing that point.
                If scrForDoRenvivan.Bounds.Contains(possibleLocation) Then
                    Return savedSize
                End If
            End If
        Catch ex As Exception

        End Try
        Return possibleSize
    End Function
    ''' <summary>
    ''' Reads or writes dsWindowSizes as XML in the temp folder; the file name depends on whether
    ''' objEMA is set and on the user. On read it returns False only when the file does not exist.
    ''' </summary>
    Private Function ReadWriteSizeSettings(ByVal IsRead As Boolean) As Boolean
        Dim myTempDir As String
        If Not CommonCode.objEMA Is Nothing Then
            myTempDir = CommonCode.GetFolderPath(CommonCode.objEMA.TempArea)
        Else
            myTempDir = CommonCode.GetFolderPath(CommonCode.objRENVIVAN.strTempArea)
        End If
        Dim multipleWinSettingPath As String
        If Not CommonCode.objEMA Is Nothing Then
            multipleWinSettingPath = myTempDir & "\MultipleSourceDocSetting_" & CommonCode.StrUser & ".xml"
        Else
            multipleWinSettingPath = myTempDir & "\MultipleSourceDocSettingForVW_" & CommonCode.StrUser & ".xml"
        End If
        If IsRead Then
            If IO.File.Exists(multipleWinSettingPath) Then
                dsWindowSizes.ReadXml(multipleWinSettingPath)
                Return True
            Else
                Return False
            End If
        Else
            dsWindowSizes.WriteXml(multipleWinSettingPath)
            Return True
        End If
    End Function
End Class
''' <summary>
''' Walks the ArrayList it is given, which is the same list the collection holds rather than a copy,
''' so changes to the collection show up while enumerating.
''' </summary>
Public Class SourceDocEnumerator
    Implements IEnumerator

    Public MyDocs As ArrayList
    ''' <summary>
    ''' Starts at -1 so the first MoveNext moves to index 0; Reset sets it back to this value.
    ''' </summary>
    Dim position As Integer = -1

    Public Sub New(ByVal list As ArrayList)
        MyDocs = list
    End Sub
    Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
        position = (position + 1)
        ' With three items, calls move position to 0, 1 and 2 and return True, then position 3
        ' returns False.
        Return position < MyDocs.Count
    End Function

    Public Sub Reset() Implements System.Collections.IEnumerator.Reset
        position = -1
    End Sub

    Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
        Get
            Try
                Return MyDocs(position)
            Catch ex As IndexOutOfRangeException
                Throw New InvalidOperationException()
            End Try
        End Get
    End Property

End Class
