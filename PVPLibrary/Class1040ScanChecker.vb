''' <summary>
''' State of the 1040 scan verification wizard for one engagement. The VerificationWizard service
''' fills it (GetData) and takes it back on each step (UpdateVerifiedItem, UpdateCorrectedItem,
''' the association, superseded and duplicate updates, AddUpdateNewForm_2011); it crosses the wire
''' packed by DORLEVIKMarshalling.PackByte_Checker, so it is serializable. The client reads none
''' of its members.
''' </summary>
<Serializable()> _
Public Class Class1040ScanChecker

End Class
