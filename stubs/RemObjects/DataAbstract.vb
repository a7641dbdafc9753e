' Stands in for RemObjects Data Abstract for .NET (namespaces RemObjects.DataAbstract and
' RemObjects.DataAbstract.Server): the data streamer that reads a query result into a DataTable,
' the remote data adapter component the main form's designer sets up, the login/user types and
' the base service proxies and contracts of the generated SmartIMSLibrary code.

Namespace RemObjects.DataAbstract

    ''' <summary>
    ''' Reads and writes a table held in a Binary: column count, each column's name and .NET type
    ''' name, row count, then each row's values in the WireFormat value encoding.
    ''' </summary>
    Public Class Bin2DataStreamer
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(aContainer As IContainer)
            aContainer.Add(Me)
        End Sub

        ''' <summary>
        ''' In this stub the value is stored but never read, and no deltas are written at all; in
        ''' Data Abstract this setting makes delta updates send only the changed fields.
        ''' </summary>
        Public Property SendReducedDelta As Boolean

        Public Sub ReadDataTable(aSource As Binary, aTableName As String, aDestination As DataTable, aApplySchema As Boolean, aApplyData As Boolean)
            ' The layout read here is the one WriteDataTable writes, not the Data Abstract Bin2
            ' stream format, so only tables this stub wrote can be read.
            aSource.Position = 0
            Using lReader As New BinaryReader(aSource, Encoding.UTF8, True)
                Dim lColumns(lReader.ReadInt32() - 1) As DataColumn
                For i As Integer = 0 To lColumns.Length - 1
                    Dim lName As String = lReader.ReadString()
                    Dim lType As Type = If(Type.GetType(lReader.ReadString()), GetType(String))
                    lColumns(i) = aDestination.Columns(lName)
                    If lColumns(i) Is Nothing AndAlso aApplySchema Then lColumns(i) = aDestination.Columns.Add(lName, lType)
                Next
                If Not aApplyData Then Return
                Dim lRowCount As Integer = lReader.ReadInt32()
                aDestination.BeginLoadData()
                For r As Integer = 1 To lRowCount
                    Dim lRow As DataRow = aDestination.NewRow()
                    For i As Integer = 0 To lColumns.Length - 1
                        Dim lValue As Object = WireFormat.ReadValue(lReader)
                        If lColumns(i) IsNot Nothing Then lRow(lColumns(i)) = If(lValue, DBNull.Value)
                    Next
                    aDestination.Rows.Add(lRow)
                Next
                aDestination.EndLoadData()
            End Using
            aSource.Position = 0
        End Sub

        ''' <summary>The server side of ReadDataTable.</summary>
        Public Shared Function WriteDataTable(aTable As DataTable) As Binary
            Dim lResult As New Binary()
            Using lWriter As New BinaryWriter(lResult, Encoding.UTF8, True)
                lWriter.Write(aTable.Columns.Count)
                For Each lColumn As DataColumn In aTable.Columns
                    lWriter.Write(lColumn.ColumnName)
                    lWriter.Write(lColumn.DataType.FullName)
                Next
                lWriter.Write(aTable.Rows.Count)
                For Each lRow As DataRow In aTable.Rows
                    For Each lValue As Object In lRow.ItemArray
                        WireFormat.WriteValue(lWriter, lValue)
                    Next
                Next
            End Using
            lResult.Position = 0
            Return lResult
        End Function
    End Class

    Public Class RequestParameterCollection
        Inherits ObjectModel.Collection(Of String)

        ''' <summary>
        ''' The data type and direction are ignored and only the name is kept, whereas Data
        ''' Abstract's request parameters keep both.
        ''' </summary>
        Public Overloads Sub Add(aName As String, aDataType As String, aDirection As RemObjects.SDK.ParameterDirection)
            Add(aName)
        End Sub
    End Class

    ''' <summary>Settings of one of the adapter's remote calls (kept, not used).</summary>
    Public Class RemoteRequest
        Public ReadOnly Property Parameters As New RequestParameterCollection()
        Public Property MethodName As String
        Public Property OutgoingTableNamesParameter As String
        Public Property IncomingDataParameter As String
        Public Property OutgoingDeltaParameter As String
        Public Property IncomingDeltaParameter As String
        Public Property IncomingSchemaParameter As String
    End Class

    ''' <summary>
    ''' Nothing here fetches or posts data through the configured calls, unlike Data Abstract's
    ''' RemoteDataAdapter, which fills and updates tables through them.
    ''' </summary>
    Public Class RemoteDataAdapter
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
        End Sub

        Public Sub New(aContainer As IContainer)
            aContainer.Add(Me)
        End Sub

        Public ReadOnly Property DataRequestCall As New RemoteRequest()
        Public ReadOnly Property DataUpdateCall As New RemoteRequest()
        Public ReadOnly Property SchemaCall As New RemoteRequest()
        Public Property DataStreamer As Bin2DataStreamer
        Public Property DynamicSelect As Boolean
        Public Property RemoteService As IRemoteService
        Public Property ScriptProvider As Object

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace RemObjects.DataAbstract.Server

    Public Class UserInfo
        Public Property UserID As String
    End Class

    Public Interface IDataAbstractService
        Inherits IROService
    End Interface

    Public Interface IDataAbstractService_Async
        Inherits IROService_Async
    End Interface

    Public Interface IMultiDbLoginServiceV5
        Inherits IROService
        Function Login(aUserID As String, aPassword As String, aConnectionName As String, ByRef aUserInfo As UserInfo) As Boolean
        Sub Logout()
        Function GetConnectionNames() As String()
        Function GetDefaultConnectionName() As String
    End Interface

    Public Interface IMultiDbLoginServiceV5_Async
        Inherits IROService_Async
    End Interface

    Public Class DataAbstractService_Proxy
        Inherits Proxy

        Public Sub New(aMessage As IMessage, aClientChannel As IClientChannel)
            MyBase.New(aMessage, aClientChannel)
        End Sub

        Public Sub New(aMessage As IMessage, aClientChannel As IClientChannel, aOverrideInterfaceName As String)
            MyBase.New(aMessage, aClientChannel, aOverrideInterfaceName)
        End Sub

        Public Sub New(aRemoteService As IRemoteService)
            MyBase.New(aRemoteService)
        End Sub

        Public Sub New(aRemoteService As IRemoteService, aOverrideInterfaceName As String)
            MyBase.New(aRemoteService, aOverrideInterfaceName)
        End Sub

        Protected Overrides Function __GetInterfaceName() As String
            Return "DataAbstractService"
        End Function
    End Class

    Public Class MultiDbLoginServiceV5_Proxy
        Inherits Proxy

        Public Sub New(aMessage As IMessage, aClientChannel As IClientChannel)
            MyBase.New(aMessage, aClientChannel)
        End Sub

        Protected Overrides Function __GetInterfaceName() As String
            Return "MultiDbLoginServiceV5"
        End Function
    End Class

End Namespace
