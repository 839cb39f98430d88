' Stand-in for Excel's Application object (Microsoft.Office.Interop.Excel.Application): Excel can't be had here.
' CreateObject("Excel.Application") finds this class through its ProgId.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application

        ''' <summary>The Excel version this stand-in answers as (EXCEL_VERSION overrides it).</summary>
        Public ReadOnly Property Version As String
            Get
                Dim v = Environment.GetEnvironmentVariable("EXCEL_VERSION")
                Return If(String.IsNullOrEmpty(v), "16.0", v)
            End Get
        End Property

        ''' <summary>Instance handle of the Excel process; pointer-sized like the real one.</summary>
        Public ReadOnly Property HinstancePtr As IntPtr
            Get
                Return Process.GetCurrentProcess().Handle
            End Get
        End Property

    End Class

End Namespace
