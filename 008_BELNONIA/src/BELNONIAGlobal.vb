' Supplies shared application strings: the version and startup folder, contact addresses from
' resources or literals, and a product name built by appending the version to a resource string.
Imports SellaVia.Common

Public Class BELNONIAGlobal

    ''' <summary>
    ''' Read once on first use of the class; indexing (0) requires the entry assembly to carry a
    ''' description attribute.
    ''' </summary>
    Public Shared Version As String = CType(System.Reflection.Assembly.GetEntryAssembly().GetCustomAttributes(GetType(System.Reflection.AssemblyDescriptionAttribute), False)(0), System.Reflection.AssemblyDescriptionAttribute).Description
    Public Shared StartupPath As String = Application.StartupPath & "\"


    Public Shared Function InternetAdress() As String

        Dim sInternetAdress As String
        sInternetAdress = My.Resources.InternetAdress
        InternetAdress = sInternetAdress

    End Function


    Public Shared Function EMailAdress() As String

        Dim sEMailAdress As String

        sEMailAdress = " support@company.example"
        EMailAdress = sEMailAdress

    End Function


    Public Shared Function ProductName() As String

        Dim sName As String
        sName = My.Resources.HSDCRETVersion & Version
        ProductName = sName

    End Function


End Class
