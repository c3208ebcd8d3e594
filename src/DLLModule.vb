''' <summary>
''' The login context that the host program fills before it shows the form, and small helpers the
''' form calls unqualified.
''' </summary>
Public Module DLLModule
    Public sUserId As String = ""
    ''' <summary>One character a right, "1" to grant it: add, edit, delete, print.</summary>
    Public sAccess As String = ""
    Public sCompName As String = ""
    Public sMenudesc As String = ""
    ''' <summary>The form's layout: HMREC, HMRECC or another tag.</summary>
    Public sFormpara As String = ""
    ''' <summary>The folder that holds this component's DLL.</summary>
    Public sComponentPath As String = ""
    Public sDtFormatMMM As String = "dd-MMM-yyyy"
    Public sDtQuery As String = "yyyy-MM-dd"
    Public sAcctPwd As String = ""
    Public sAuthPwd As Boolean = False
    ''' <summary>1 or more lets the user change a receipt's date.</summary>
    Public sBDateEntry As Integer = 0
    Public sStafShift As String = ""
    ''' <summary>An appointment id or MR number for which the form opens a new receipt.</summary>
    Public sfindappid As Long = 0
    Public sFindMRNo As Long = 0

    ''' <summary>a / b, 0 when b is 0.</summary>
    Public Function calcDiv(ByVal a As Double, ByVal b As Double) As Double
        If b = 0 Then Return 0
        Return a / b
    End Function
End Module
