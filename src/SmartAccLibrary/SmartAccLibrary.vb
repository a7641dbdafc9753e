Namespace Global.SmartAccLibrary

    ''' <summary>
    ''' Collects error messages instead of throwing them; an empty Text means no error.
    ''' </summary>
    Public Class SmartAccErrMsgList
        Private ReadOnly FMessages As New List(Of String)

        Public Sub Add(ByVal sMessage As String)
            FMessages.Add(sMessage)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return FMessages.Count
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return String.Join(vbCrLf, FMessages)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Headquarters twin of SmartBranchCommand: the same @Name#type markers and script generation,
    ''' executed through SmartConnectionLib instead of SmartBranchConnectionLib.
    ''' </summary>
    Public Class SmartCommand
        Inherits SmartIMSSubCompClientSocket.SmartBranchCommand

        Public Sub New(ByVal sSql As String)
            MyBase.New(sSql)
        End Sub

        Public Shadows Function ExecuteNonQueryCommand(ByRef eRsc As SmartAccErrMsgList) As Integer
            Dim ires As Integer
            Try
                ires = SmartIMSSubCompClientSocket.SmartConnectionLib.Instance.DBExecuteSQL(Me.GenerateScript(SQL), eRsc)
            Catch ex As Exception
                eRsc.Add("ExecuteNonQueryCommand Exception with message: " & ex.Message)
            End Try
            Return ires
        End Function

        Public Shadows Function ExecuteDataTable(ByRef eRsc As SmartAccErrMsgList) As DataTable
            Dim dt As DataTable = Nothing
            Try
                dt = SmartIMSSubCompClientSocket.SmartConnectionLib.Instance.DBGetTableFromSQL("result", Me.GenerateScript(SQL), eRsc)
            Catch ex As Exception
                eRsc.Add("ExecuteDataTable Exception with message: " & ex.Message)
            End Try
            Return dt
        End Function
    End Class

    ''' <summary>
    ''' Activity log beside the program; lines are written only while the settings' EnableLogFile
    ''' is "Y".
    ''' </summary>
    Public Class SmartFileLogger
        Private Shared FInstance As SmartFileLogger

        Public Shared Function Instance() As SmartFileLogger
            If FInstance Is Nothing Then
                FInstance = New SmartFileLogger
            End If
            Return FInstance
        End Function

        Public ReadOnly Property LogFile As String
            Get
                Return String.Format("{0}\{1}", Global.SmartIMSSubCompClientSocket.My.Application.Info.DirectoryPath, "SmartIMSSubCompClientSocket.log")
            End Get
        End Property

        Public Sub WriteToLog(ByVal sText As String, ByVal sScreen As String)
            If SmartIMSSubCompClientSocket.SmartClientEmbeddedDB.Instance.EnableLogFile = "Y" Then
                SyncLock Me
                    IO.File.AppendAllText(LogFile, String.Format("{0:yyyy-MM-dd HH:mm:ss} [{1}] {2}{3}", Now, sScreen, sText, vbCrLf))
                End SyncLock
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Helpers for the main window's child screens.
    ''' </summary>
    Public Class SmartLib
        Public Shared Sub CallMDI(ByVal frmParent As Form, ByVal frmChild As Form)
            frmChild.MdiParent = frmParent
            frmChild.Show()
            frmChild.BringToFront()
        End Sub

        Public Shared Sub CloseAllMDI(ByVal frmParent As Form)
            For Each frmChild As Form In frmParent.MdiChildren
                frmChild.Close()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Headquarters' versions as read from AcSystem, and the start of the updater program.
    ''' </summary>
    Public Class SmartUpdaterInfo
        Private Shared FInstance As SmartUpdaterInfo

        Public Shared Function Instance() As SmartUpdaterInfo
            If FInstance Is Nothing Then
                FInstance = New SmartUpdaterInfo
            End If
            Return FInstance
        End Function

        Public Property iCenterVersion As String = String.Empty
        Public Property iCenterSocketCompatibleVersion As String = String.Empty

        ''' <summary>
        ''' Starts the updater whose path the settings file holds; throws when none is set or the
        ''' file is not there.
        ''' </summary>
        Public Shared Sub OpenSmartUpdater()
            Dim sPath As String = SmartIMSSubCompClientSocket.SmartClientEmbeddedDB.Instance.retrieveSmartUpdaterPath()
            If sPath = String.Empty OrElse Not IO.File.Exists(sPath) Then
                Throw New IO.FileNotFoundException("Smart Updater not found. Please set SmartUpdaterPath in the settings file.", sPath)
            End If
            Process.Start(New ProcessStartInfo(sPath) With {.UseShellExecute = False, .WorkingDirectory = IO.Path.GetDirectoryName(sPath)})
        End Sub
    End Class

    ''' <summary>
    ''' Key and initialisation vector of the password encryption; both servers compare the
    ''' encrypted text.
    ''' </summary>
    Public Class SmartAccSecureKey
        Public Const SmartTripleDesKey As String = "SmartAccSubCompSocket24K"
        Public Const SmartTripleDesIV As String = "SmartIV8"
    End Class

    ''' <summary>
    ''' Base of the program's screens.
    ''' </summary>
    Public Class smartScreenBase
        Inherits Form
    End Class

End Namespace

Namespace Global.SmartAccLibrary.SmartAcc.Security

    ''' <summary>
    ''' Triple DES encryption of a text with the given key and IV, returned as Base64.
    ''' </summary>
    Public Class SmartAccSecurity
        Private ReadOnly FKey As Byte()
        Private ReadOnly FIV As Byte()

        Public Sub New(ByVal sKey As String, ByVal sIV As String)
            FKey = Text.Encoding.ASCII.GetBytes(sKey)
            FIV = Text.Encoding.ASCII.GetBytes(sIV)
        End Sub

        Public Function Encrypt(ByVal sText As String) As String
            Using tdes As New Global.System.Security.Cryptography.TripleDESCryptoServiceProvider
                Using encryptor = tdes.CreateEncryptor(FKey, FIV)
                    Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(sText)
                    Return Convert.ToBase64String(encryptor.TransformFinalBlock(bytes, 0, bytes.Length))
                End Using
            End Using
        End Function
    End Class

End Namespace
