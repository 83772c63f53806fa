''' <summary>
''' Declares a class with no members.
''' </summary>
Public Class SupplyReturnSelectionDlg


End Class
