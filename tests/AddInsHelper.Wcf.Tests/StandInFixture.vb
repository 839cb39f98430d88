Imports Add_Ins_Helper
Imports Xunit

''' <summary>
''' Starts the WCF stand-in (stubs/Server.Wcf; setup.sh must have run) from this folder's wcf-seed.xml, and points
''' 002 at it as the add-in does: TemplateDesignerData.setUrl of the saved WSType.
''' </summary>
Public Class StandInFixture
    Implements IDisposable

    Private strFolder As String

    Public Sub New()
        strFolder = IO.Path.Combine(IO.Path.GetTempPath(), "wcfstandin-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(strFolder)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wcf-seed.xml"), IO.Path.Combine(strFolder, "wcf-seed.xml"))
        WcfStandIn.WcfServer.Start(strFolder)
        TemplateDesignerData.setUrl(JaldaTro.ApplicationSettings.LoadWSUrl())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        WcfStandIn.WcfServer.Stop()
        IO.Directory.Delete(strFolder, True)
    End Sub
End Class

<CollectionDefinition("StandIn")>
Public Class StandInCollection
    Implements ICollectionFixture(Of StandInFixture)
End Class
