''' <summary>
''' Holds one shared frmАукционы reference, Nothing until something assigns it.
''' </summary>
Public Class GlobalVariables
    Public Shared frmAuk_ As frmАукционы = Nothing
End Class
