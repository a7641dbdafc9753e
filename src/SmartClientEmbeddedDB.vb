' Keeps the client's settings in an XML file beside the executable and mirrors them in one shared
' object. RefreshProperty loads the first row of the AcApplication, AcServerConnection,
' AcBranchConnection and AcSubCompSyncStockSetting tables into the properties. Each Write or
' Update method reloads the whole file, changes fields in the first row of one table, and writes
' every table back. Passwords go through ProtectPassword when saved and UnprotectPassword when
' loaded. Failures are shown in a message box instead of being thrown, except in
' retrieveSmartUpdaterPath, which returns an empty string.
Imports System.Xml.XPath


Imports SmartIMSSubCompClientSocket.AccLibrary


''' <summary>
''' Callers get the shared object through Instance. The properties are an in-memory copy that
''' changes only when RefreshProperty runs or a caller sets them, because the Write methods update
''' the file alone.
''' </summary>
Public Class SmartClientEmbeddedDB

#Region "Properties"

    ''' <summary>
    ''' Created lazily by Instance on its first call and kept for the life of the process.
    ''' </summary>
    Private Shared FInstance As SmartClientEmbeddedDB
    ''' <summary>
    ''' Full path of the settings file. Every read and write below takes the path from the shared
    ''' instance's value of this field, not from Me.
    ''' </summary>
    Private FDatasetFile As String
    Public Property DatasetFile As String
        Get
            Return FDatasetFile
        End Get
        Set(ByVal value As String)
            FDatasetFile = value
        End Set
    End Property

    Private FAcClientSocketID As String
    Public Property AcClientSocketID As String
        Get
            Return FAcClientSocketID
        End Get
        Set(ByVal value As String)
            FAcClientSocketID = value
        End Set
    End Property

    Private FAcCompanyID As String
    Public Property AcCompanyID As String
        Get
            Return FAcCompanyID
        End Get
        Set(ByVal value As String)
            FAcCompanyID = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as the file's text, whatever it holds; nothing here converts it to a Boolean.
    ''' </summary>
    Private FEnableLogFile As String
    Public Property EnableLogFile As String
        Get
            Return FEnableLogFile
        End Get
        Set(ByVal value As String)
            FEnableLogFile = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text, so a caller that needs a batch size must parse it, and an empty or non-numeric
    ''' cell reaches that caller unchanged.
    ''' </summary>
    Private FImageDownloadRowPerBatch As String
    Public Property ImageDownloadRowPerBatch As String
        Get
            Return FImageDownloadRowPerBatch
        End Get
        Set(ByVal value As String)
            FImageDownloadRowPerBatch = value
        End Set
    End Property

    Private FImageUpdateRowPerBatch As String
    Public Property ImageUpdateRowPerBatch As String
        Get
            Return FImageUpdateRowPerBatch
        End Get
        Set(ByVal value As String)
            FImageUpdateRowPerBatch = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by RefreshProperty from the AcServerConnection row. It is created in the constructor
    ''' so that the load fills fields of an existing object.
    ''' </summary>
    Private FServerConnection As AcServerConnection
    Public Property ServerConnection As AcServerConnection
        Get
            Return FServerConnection
        End Get
        Set(ByVal value As AcServerConnection)
            FServerConnection = value
        End Set
    End Property

    ''' <summary>
    ''' Same layout as the server connection, but RefreshProperty also fills its AcCompanyID from
    ''' the AcBranchConnection row.
    ''' </summary>
    Private FBranchConnection As AcServerConnection
    Public Property BranchConnection As AcServerConnection
        Get
            Return FBranchConnection
        End Get
        Set(ByVal value As AcServerConnection)
            FBranchConnection = value
        End Set
    End Property

    ''' <summary>
    ''' Created at declaration, so RefreshProperty can fill its fields without the constructor
    ''' creating it.
    ''' </summary>
    Private FSubCompStockSetting As AcSubCompSyncStockSetting = New AcSubCompSyncStockSetting
    Public Property SubCompStockSetting As AcSubCompSyncStockSetting
        Get
            Return FSubCompStockSetting
        End Get
        Set(ByVal value As AcSubCompSyncStockSetting)
            FSubCompStockSetting = value
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Protected, so code outside this class and its subclasses must go through Instance. The path
    ''' joins the executable's folder, the name and the extension; for a folder C:\App it gives
    ''' C:\App\SmartIMSSubCompClientSocket.dat.
    ''' </summary>
    Protected Sub New()
        FDatasetFile = String.Format("{0}\{1}{2}", My.Application.Info.DirectoryPath, "SmartIMSSubCompClientSocket", ".dat")

        FServerConnection = New AcServerConnection
        FBranchConnection = New AcServerConnection

    End Sub

    ''' <summary>
    ''' Returns the one shared object, creating it on the first call. Later calls return that same
    ''' object and do not reload the file.
    ''' </summary>
    Public Shared Function Instance() As SmartClientEmbeddedDB
        If FInstance Is Nothing Then
            FInstance = New SmartClientEmbeddedDB()
        End If
        Return FInstance
    End Function

#End Region

#Region "Methods"

    ''' <summary>
    ''' Copies the first row of each of the four tables into the properties, turning each cell into
    ''' text. A missing file, table, row or column raises an exception that is shown in a message
    ''' box, and any values assigned before that point stay changed.
    ''' </summary>
    Public Sub RefreshProperty()
        ' A new DataSet on each call takes its schema only from what the file holds now; the
        ' Finally disposes it on success and failure alike.
        With New DataSet
            Try
                .ReadXml(SmartClientEmbeddedDB.Instance.DatasetFile)
                Dim oAcApp As DataRow = .Tables("AcApplication").Rows(0)
                Me.AcClientSocketID = oAcApp.Item("AcClientSocketID").ToString
                Me.AcCompanyID = oAcApp.Item("AcCompanyID").ToString
                Me.EnableLogFile = oAcApp.Item("EnableLogFile").ToString
                Me.ImageDownloadRowPerBatch = oAcApp.Item("ImageDownloadRowPerBatch").ToString
                Me.ImageUpdateRowPerBatch = oAcApp.Item("ImageUpdateRowPerBatch").ToString

                Dim oAcServer As DataRow = .Tables("AcServerConnection").Rows(0)
                With Me.ServerConnection
                    .AcServerIPHost = oAcServer.Item("AcServerIPHost").ToString
                    .AcServerPort = oAcServer.Item("AcServerPort").ToString
                    .AcServerProtocol = oAcServer.Item("AcServerProtocol").ToString
                    ' The file column LastDatabaseName feeds AcServerDatabase, and LastUserName
                    ' and LastPassword feed the user name and password;
                    ' WritePropertyServerConnection writes the same pairs back.
                    .AcServerDatabase = oAcServer.Item("LastDatabaseName").ToString
                    .AcServerUserName = oAcServer.Item("LastUserName").ToString
                    ' Turns the stored protected text back into the clear password the connection
                    ' uses.
                    .AcServerPassword = UnprotectPassword(oAcServer.Item("LastPassword").ToString)
                End With

                Dim oAcBranch As DataRow = .Tables("AcBranchConnection").Rows(0)
                With Me.BranchConnection
                    .AcServerIPHost = oAcBranch.Item("AcServerIPHost").ToString
                    .AcServerPort = oAcBranch.Item("AcServerPort").ToString
                    .AcServerProtocol = oAcBranch.Item("AcServerProtocol").ToString
                    .AcServerDatabase = oAcBranch.Item("LastDatabaseName").ToString
                    .AcServerUserName = oAcBranch.Item("LastUserName").ToString
                    .AcServerPassword = UnprotectPassword(oAcBranch.Item("LastPassword").ToString)
                    ' AcCompanyID is read for the branch only. WritePropertyBranchConnection does
                    ' not write it; WritePropertyBranchCompanyID saves it.
                    .AcCompanyID = oAcBranch.Item("AcCompanyID").ToString
                End With

                Dim oAcSubComp As DataRow = .Tables("AcSubCompSyncStockSetting").Rows(0)
                With Me.SubCompStockSetting
                    ' Each flag is copied as text, so the setting object receives whatever string
                    ' the cell holds.
                    .CopyIfNewStockCost = oAcSubComp.Item("CopyIfNewStockCost").ToString
                    .CopyIfNewStockPrice1 = oAcSubComp.Item("CopyIfNewStockPrice1").ToString
                    .CopyIfNewStockPrice2 = oAcSubComp.Item("CopyIfNewStockPrice2").ToString
                    .CopyIfNewStockPrice3 = oAcSubComp.Item("CopyIfNewStockPrice3").ToString
                    .CopyIfNewStockPrice4 = oAcSubComp.Item("CopyIfNewStockPrice4").ToString
                    .CopyIfNewStockPrice5 = oAcSubComp.Item("CopyIfNewStockPrice5").ToString
                    .CopyIfChangeStockCost = oAcSubComp.Item("CopyIfChangeStockCost").ToString
                    .CopyIfChangeStockPrice1 = oAcSubComp.Item("CopyIfChangeStockPrice1").ToString
                    .CopyIfChangeStockPrice2 = oAcSubComp.Item("CopyIfChangeStockPrice2").ToString
                    .CopyIfChangeStockPrice3 = oAcSubComp.Item("CopyIfChangeStockPrice3").ToString
                    .CopyIfChangeStockPrice4 = oAcSubComp.Item("CopyIfChangeStockPrice4").ToString
                    .CopyIfChangeStockPrice5 = oAcSubComp.Item("CopyIfChangeStockPrice5").ToString
                End With

            Catch ex As Exception
                MessageBox.Show(ex.ToString, "RefreshProperty Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Changes only EnableLogFile in the file; the EnableLogFile property keeps its old value until
    ''' RefreshProperty runs again.
    ''' </summary>
    Public Sub WritePropertyAcApplication(ByVal strIsEnableLogFile As String)
        With New DataSet
            Try
                ' Reading the whole file first keeps the other tables and columns, because
                ' WriteXml rewrites the file from this DataSet.
                .ReadXml(SmartClientEmbeddedDB.Instance.DatasetFile)
                With .Tables("AcApplication")
                    .Rows(0)!EnableLogFile = strIsEnableLogFile
                End With
                ' Commits the edited row, so the DataSet holds current values and no pending
                ' changes when it is written.
                .AcceptChanges()
                .WriteXml(SmartClientEmbeddedDB.Instance.DatasetFile)
            Catch ex As Exception
                MessageBox.Show(ex.ToString, "WritePropertyAcApplication Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Same read, change and write cycle as WritePropertyAcApplication, applied to
    ''' AcClientSocketID.
    ''' </summary>
    Public Sub WritePropertyAcApplicationWithSocketID(ByVal strAcClientSocketID As String)
        With New DataSet
            Try
                .ReadXml(SmartClientEmbeddedDB.Instance.DatasetFile)
                With .Tables("AcApplication")
                    .Rows(0)!AcClientSocketID = strAcClientSocketID
                End With
                .AcceptChanges()
                .WriteXml(SmartClientEmbeddedDB.Instance.DatasetFile)
            Catch ex As Exception
                MessageBox.Show(ex.ToString, "WritePropertyAcApplicationWithSocketID Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Stores the company ID in the first AcBranchConnection row, the column that RefreshProperty
    ''' reads into BranchConnection.AcCompanyID.
    ''' </summary>
    Public Sub WritePropertyBranchCompanyID(myCompanyID As String)
        With New DataSet
            Try
                .ReadXml(SmartClientEmbeddedDB.Instance.DatasetFile)

                With .Tables("AcBranchConnection")
                    .Rows(0)!AcCompanyID = myCompanyID
                End With

                .AcceptChanges()
                .WriteXml(SmartClientEmbeddedDB.Instance.DatasetFile)
            Catch ex As Exception
                MessageBox.Show(ex.ToString, "WritePropertyBranchCompanyID Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Saves host, port, protocol, user, database and the protected password to the first
    ''' AcServerConnection row. The ServerConnection property is not updated here.
    ''' </summary>
    Public Sub WritePropertyServerConnection(myServerConnection As AcServerConnection)
        With New DataSet
            Try
                .ReadXml(SmartClientEmbeddedDB.Instance.DatasetFile)
                With .Tables("AcServerConnection")
                    .Rows(0)!AcServerIPHost = myServerConnection.AcServerIPHost
                    .Rows(0)!AcServerPort = myServerConnection.AcServerPort
                    .Rows(0)!AcServerProtocol = myServerConnection.AcServerProtocol
                    .Rows(0)!LastUserName = myServerConnection.AcServerUserName
                    ' The password is protected before storage and RefreshProperty unprotects it,
                    ' so for the same Windows user the round trip gives back the same text.
                    .Rows(0)!LastPassword = ProtectPassword(myServerConnection.AcServerPassword)
                    .Rows(0)!LastDatabaseName = myServerConnection.AcServerDatabase
                End With

                .AcceptChanges()
                .WriteXml(SmartClientEmbeddedDB.Instance.DatasetFile)
            Catch ex As Exception
                MessageBox.Show(ex.ToString, "WritePropertyServerConnection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Same fields and order as WritePropertyServerConnection, written to the AcBranchConnection
    ''' table; the branch company ID is left as it is in the file.
    ''' </summary>
    Public Sub WritePropertyBranchConnection(myBranchConnection As AcServerConnection)
        With New DataSet
            Try
                .ReadXml(SmartClientEmbeddedDB.Instance.DatasetFile)
                With .Tables("AcBranchConnection")
                    .Rows(0)!AcServerIPHost = myBranchConnection.AcServerIPHost
                    .Rows(0)!AcServerPort = myBranchConnection.AcServerPort
                    .Rows(0)!AcServerProtocol = myBranchConnection.AcServerProtocol
                    .Rows(0)!LastUserName = myBranchConnection.AcServerUserName
                    .Rows(0)!LastPassword = ProtectPassword(myBranchConnection.AcServerPassword)
                    .Rows(0)!LastDatabaseName = myBranchConnection.AcServerDatabase
                End With

                .AcceptChanges()
                .WriteXml(SmartClientEmbeddedDB.Instance.DatasetFile)
            Catch ex As Exception
                MessageBox.Show(ex.ToString, "WritePropertyBranchConnection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Writes all twelve copy flags from the given object into the first AcSubCompSyncStockSetting
    ''' row, matching the columns RefreshProperty reads.
    ''' </summary>
    Public Sub WritePropertySubCompSyncStockSetting(mySubCompSyncStockSetting As AcSubCompSyncStockSetting)
        With New DataSet
            Try
                .ReadXml(SmartClientEmbeddedDB.Instance.DatasetFile)
                With .Tables("AcSubCompSyncStockSetting")

                    .Rows(0)!CopyIfNewStockCost = mySubCompSyncStockSetting.CopyIfNewStockCost
                    .Rows(0)!CopyIfNewStockPrice1 = mySubCompSyncStockSetting.CopyIfNewStockPrice1
                    .Rows(0)!CopyIfNewStockPrice2 = mySubCompSyncStockSetting.CopyIfNewStockPrice2
                    .Rows(0)!CopyIfNewStockPrice3 = mySubCompSyncStockSetting.CopyIfNewStockPrice3
                    .Rows(0)!CopyIfNewStockPrice4 = mySubCompSyncStockSetting.CopyIfNewStockPrice4
                    .Rows(0)!CopyIfNewStockPrice5 = mySubCompSyncStockSetting.CopyIfNewStockPrice5
                    .Rows(0)!CopyIfChangeStockCost = mySubCompSyncStockSetting.CopyIfChangeStockCost
                    .Rows(0)!CopyIfChangeStockPrice1 = mySubCompSyncStockSetting.CopyIfChangeStockPrice1
                    .Rows(0)!CopyIfChangeStockPrice2 = mySubCompSyncStockSetting.CopyIfChangeStockPrice2
                    .Rows(0)!CopyIfChangeStockPrice3 = mySubCompSyncStockSetting.CopyIfChangeStockPrice3
                    .Rows(0)!CopyIfChangeStockPrice4 = mySubCompSyncStockSetting.CopyIfChangeStockPrice4
                    .Rows(0)!CopyIfChangeStockPrice5 = mySubCompSyncStockSetting.CopyIfChangeStockPrice5

                End With
                .AcceptChanges()
                .WriteXml(SmartClientEmbeddedDB.Instance.DatasetFile)

            Catch ex As Exception
                MessageBox.Show(ex.ToString, "WritePropertySubCompSyncStockSetting Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Stores the path in the first AcApplication row, adding the column first when the file lacks
    ''' it, so older files gain the column on their first write.
    ''' </summary>
    Public Sub UpdateSmartUpdaterPath(ByVal strSmartUpdaterPath As String)
        With New DataSet
            Try
                .ReadXml(SmartClientEmbeddedDB.Instance.DatasetFile)
                With .Tables("AcApplication")
                    ' ReadXml infers columns from the XML, so a file with no SmartUpdaterPath
                    ' element yields no such column, and setting the cell without adding it would
                    ' throw.
                    If Not .Columns.Contains("SmartUpdaterPath") Then
                        .Columns.Add("SmartUpdaterPath")
                    End If
                    .Rows(0)!SmartUpdaterPath = strSmartUpdaterPath
                End With
                .AcceptChanges()
                .WriteXml(SmartClientEmbeddedDB.Instance.DatasetFile)
            Catch ex As Exception
                MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Returns the stored path, or an empty string when the file, table, row or column is missing.
    ''' An empty cell also gives empty text. No message is shown.
    ''' </summary>
    Public Function retrieveSmartUpdaterPath() As String
        With New DataSet
            Try
                .ReadXml(SmartClientEmbeddedDB.Instance.DatasetFile)
                ' A Return inside Try still runs the Finally, so the DataSet is disposed before
                ' the value reaches the caller.
                Return .Tables("AcApplication").Rows(0)!SmartUpdaterPath.ToString
            Catch ex As Exception
                Return String.Empty
            Finally
                .Dispose()
            End Try
        End With
    End Function

    ''' <summary>
    ''' The connection passwords are kept in the file protected for the user who saved them (the
    ''' system's data protection), so other local users cannot read them. An empty password stays
    ''' empty.
    ''' </summary>
    Private Shared Function ProtectPassword(ByVal sPassword As String) As String
        ' In Visual Basic, Nothing compares equal to String.Empty, so a Nothing password is also
        ' returned unchanged.
        If sPassword = String.Empty Then Return sPassword
        ' Encodes the text as UTF-8, protects it with no extra entropy, and stores the bytes as
        ' Base64 so they fit in XML text.
        Return Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(sPassword), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>
    ''' A value that does not unprotect, such as a password saved before it was protected, is read
    ''' as it stands.
    ''' </summary>
    Private Shared Function UnprotectPassword(ByVal sStored As String) As String
        Try
            ' Text that is not Base64 fails at decoding, and data protected under another Windows
            ' user account fails in Unprotect; both land in the Catch.
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(sStored), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            Return sStored
        End Try
    End Function

#End Region


End Class
