Imports System.Security.Principal

''' <summary>
''' Tells whether the program has, or could get, administrator rights for deleting files.
''' </summary>
Public Class cAdminRights

    Private Const ADMINISTRATORS_SID As String = "S-1-5-32-544"

    ''' <summary>
    ''' True when the current user runs in the Administrators role; False when that cannot be told.
    ''' </summary>
    Public Shared Function IsRunningAsAdmin() As Boolean
        Try
            Return New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the user's token holds the Administrators group, so elevation can be asked for;
    ''' False when that cannot be told.
    ''' </summary>
    Public Shared Function CanElevateToAdmin() As Boolean
        Try
            For Each oGroup As IdentityReference In WindowsIdentity.GetCurrent().Groups
                If oGroup.Value = ADMINISTRATORS_SID Then Return True
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

End Class
