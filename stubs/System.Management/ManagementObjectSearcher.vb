' Stand-in for WMI's System.Management, which Mono can't serve: it answers the Win32_UserAccount
' query of Form1.GetMyUsers from this machine's local accounts in /etc/passwd, and throws for any
' other class, as WMI would. Only the members the program calls are here.
Namespace System.Management
    Public Class ManagementObjectSearcher
        Private msClassName As String = ""
        Public Sub New(ByVal sQuery As String)
            msClassName = sQuery.Substring(sQuery.ToUpper.LastIndexOf(" FROM ") + 6).Trim
        End Sub
        Public Function [Get]() As List(Of ManagementObject)
            '*************************************************************************************************************
            '* Procedure: Get																	Date: 12/15/26		*
            '* Purpose: This function will return one object for each account in /etc/passwd (name:x:uid:...)		*
            '*************************************************************************************************************
            If Not msClassName.Equals("Win32_UserAccount", StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Invalid class: " & msClassName)
            End If
            Dim lstAccounts As New List(Of ManagementObject)
            For Each sLine As String In IO.File.ReadAllLines("/etc/passwd")
                Dim sFields() As String = sLine.Split(":"c)
                If sFields.Length > 2 Then lstAccounts.Add(New ManagementObject(sFields(0), "S-1-22-1-" & sFields(2)))
            Next
            Return lstAccounts
        End Function
    End Class
    Public Class ManagementObject
        Private mdicProperties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend Sub New(ByVal sName As String, ByVal sSid As String)
            mdicProperties("name") = sName
            mdicProperties("sid") = sSid
        End Sub
        Default Public ReadOnly Property Item(ByVal sPropertyName As String) As Object
            Get
                Return mdicProperties(sPropertyName)
            End Get
        End Property
    End Class
End Namespace
