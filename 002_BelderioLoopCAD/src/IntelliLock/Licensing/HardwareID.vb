' Builds a hardware identifier by forwarding the chosen component flags to the licensing core.
Imports Belderio.LoopCAD
Namespace Global.IntelliLock.Licensing
Friend Class HardwareID

    Public Shared Function GetHardwareID(Profile As Boolean, IPAddress As Boolean, HardDrive As Boolean, Processor As Boolean, SystemDrive As Boolean, MacAddress As Boolean) As String
		' The core receives IP address after processor, not in this method's parameter order.
		Return LicenseCore.GetHardwareID(Profile, HardDrive, Processor, IPAddress, SystemDrive, MacAddress)
	End Function

	Public Sub New()

	End Sub
End Class
End Namespace
