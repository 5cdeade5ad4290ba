''' <summary>
''' The print screen's second instance of the account-detail report's table builder; it builds the
''' same tables as PrintQueryWorkDetails.
''' </summary>
Public Class PrintQueryWorkDetailsO
    Inherits PrintQueryWorkDetails
End Class
