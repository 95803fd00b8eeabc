''' <summary>
''' What frmUtility and frmServer share: the current connection string, the server entries, and
''' backup and restore, which hand on to the business layer (the same code elviRen uses).
''' </summary>
Friend Module modGlobal

    Structure tServer
        Dim ServerComputer As String
        Dim ServerName As String
        Dim UserName As String
        Dim Password As String
        Dim DatabaseName As String
    End Structure

    Public ConnectionString As String
    Public ServerInfo As tServer

    ''' <summary>
    ''' Backs up the database of sConnectionString and returns the backup file's path on the
    ''' server; "" when it failed (the error has been shown).
    ''' </summary>
    Public Function Backup(ByVal sConnectionString As String) As String
        Dim objCommon As New elbeZa.BusinessLayer.Common

        Return objCommon.Backup(sConnectionString)
    End Function

    ''' <summary>
    ''' Lets the user pick a backup file with dlgOpen and restores it over database sDBName on the
    ''' server of ConnectionString (frmUtility sets it just before).
    ''' </summary>
    Public Sub RestoreDB(ByVal dlgOpen As OpenFileDialog, ByVal sDBName As String, ByVal sServerName As String, ByVal bFlag As Boolean)
        Dim objCommon As New elbeZa.BusinessLayer.Common

        ' Common restores through its shared connection string.
        elbeZa.BusinessLayer.Common.ConnectionString = ConnectionString
        objCommon.RestoreDB(dlgOpen, sDBName, sServerName, bFlag)
    End Sub

End Module
