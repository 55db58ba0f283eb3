' Stand-in for the ADODB COM library (ActiveX Data Objects) that the Inventory program calls.
' Only the members the program uses; the work is handed on to System.Data.SqlClient.
' A recordset is the whole result of its query, read into a DataTable, with a cursor over it.
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Enum CursorOptionEnum
        adAddNew = &H1000400
        adUpdate = &H1008000
    End Enum

    Public Enum CommandTypeEnum
        adCmdUnspecified = -1
        adCmdText = 1
        adCmdTable = 2
        adCmdStoredProc = 4
        adCmdUnknown = 8
    End Enum

    Public Enum ParameterDirectionEnum
        adParamUnknown = 0
        adParamInput = 1
        adParamOutput = 2
        adParamInputOutput = 3
        adParamReturnValue = 4
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum DataTypeEnum
        adEmpty = 0
        adSmallInt = 2
        adInteger = 3
        adSingle = 4
        adDouble = 5
        adCurrency = 6
        adDate = 7
        adBoolean = 11
        adVariant = 12
        adIUnknown = 13
        adDecimal = 14
        adTinyInt = 16
        adUnsignedTinyInt = 17
        adUnsignedSmallInt = 18
        adUnsignedInt = 19
        adBigInt = 20
        adUnsignedBigInt = 21
        adGUID = 72
        adBinary = 128
        adChar = 129
        adWChar = 130
        adNumeric = 131
        adUserDefined = 132
        adDBDate = 133
        adDBTime = 134
        adDBTimeStamp = 135
        adVarChar = 200
        adLongVarChar = 201
        adVarWChar = 202
        adLongVarWChar = 203
        adVarBinary = 204
        adLongVarBinary = 205
    End Enum

    ''' <summary>One open SqlConnection per ADO connection, kept open between calls so that
    ''' "use db", temporary tables and SET options last for the session as they do in ADO.</summary>
    Public Class Connection
        Private mConnectionString As String = ""
        Private mSql As SqlConnection
        Public Property ConnectionTimeout As Integer = 15
        Public Property CommandTimeout As Integer = 30

        Public Property ConnectionString As String
            Get
                Return mConnectionString
            End Get
            Set(value As String)
                mConnectionString = If(value, "")
            End Set
        End Property

        Public ReadOnly Property State As Integer
            Get
                If mSql IsNot Nothing AndAlso mSql.State = System.Data.ConnectionState.Open Then Return ObjectStateEnum.adStateOpen
                Return ObjectStateEnum.adStateClosed
            End Get
        End Property

        Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
            If ConnectionString <> "" Then mConnectionString = ConnectionString
            If State = ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Dim cs As String = ToSqlClient(mConnectionString, ConnectionTimeout)
            If UserID <> "" OrElse Password <> "" Then
                Dim b As New SqlConnectionStringBuilder(cs)
                If UserID <> "" Then b.UserID = UserID
                If Password <> "" Then b.Password = Password
                cs = b.ConnectionString
            End If
            mSql = New SqlConnection(cs)
            mSql.Open()
        End Sub

        Public Sub Close()
            If mSql Is Nothing OrElse mSql.State <> System.Data.ConnectionState.Open Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            mSql.Close()
            mSql.Dispose()
            mSql = Nothing
        End Sub

        Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
            Dim cmd As SqlCommand = NewCommand(CommandText)
            Dim affected As Integer
            Dim rs As Recordset = Recordset.FromCommand(cmd, Me, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly, affected)
            RecordsAffected = affected
            Return rs
        End Function

        Public ReadOnly Property Properties As Properties
            Get
                Dim p As New Properties()
                Dim b As New DbConnectionStringBuilder()
                b.ConnectionString = mConnectionString
                For Each k As String In b.Keys
                    p.Add(k, b(k))
                Next
                ' The current catalog follows "use db" as in ADO.
                If State = ObjectStateEnum.adStateOpen Then p.Add("Initial Catalog", mSql.Database)
                Return p
            End Get
        End Property

        Friend ReadOnly Property SqlConnection As SqlConnection
            Get
                If State <> ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
                Return mSql
            End Get
        End Property

        Friend Function NewCommand(text As String) As SqlCommand
            Dim cmd As New SqlCommand(text, SqlConnection)
            cmd.CommandTimeout = CommandTimeout
            Return cmd
        End Function

        ''' <summary>Turns an OLE DB connection string ("Provider=SQLOLEDB;Data Source=..;Initial Catalog=..;
        ''' User ID=..;Password=..") into a SqlClient one: the provider and the keys SqlClient does not know are dropped.</summary>
        Friend Shared Function ToSqlClient(oleDb As String, timeout As Integer) As String
            Dim src As New DbConnectionStringBuilder()
            src.ConnectionString = oleDb
            Dim dst As New SqlConnectionStringBuilder()
            dst.ConnectTimeout = timeout
            For Each k As String In src.Keys
                Dim key As String = k.Trim()
                Select Case key.ToLowerInvariant()
                    Case "provider", "extended properties", "data provider", "use procedure for prepare", "auto translate",
                         "tag with column collation when possible", "use encryption for data", "general timeout", "locale identifier"
                        ' OLE DB-only keys
                    Case "integrated security"
                        dst.IntegratedSecurity = String.Equals(CStr(src(k)), "SSPI", StringComparison.OrdinalIgnoreCase) OrElse
                                                 String.Equals(CStr(src(k)), "true", StringComparison.OrdinalIgnoreCase)
                    Case Else
                        Try
                            dst(key) = src(k)
                        Catch ex As ArgumentException
                            ' a key SqlClient does not know
                        End Try
                End Select
            Next
            Return dst.ConnectionString
        End Function
    End Class

    Public Class [Property]
        Public ReadOnly Property Name As String
        Public Property Value As Object
        Friend Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class Properties
        Private ReadOnly mList As New List(Of [Property])
        Friend Sub Add(name As String, value As Object)
            For Each p In mList
                If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then p.Value = value : Return
            Next
            mList.Add(New [Property](name, value))
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As [Property]
            Get
                If TypeOf Index Is String Then
                    For Each p In mList
                        If String.Equals(p.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return p
                    Next
                    Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                End If
                Return mList(CInt(Index))
            End Get
        End Property
    End Class

    Public Class Parameter
        Public Property Name As String = ""
        Public Property Type As DataTypeEnum = DataTypeEnum.adVarWChar
        Public Property Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput
        Public Property Size As Integer
        Public Property Value As Object
    End Class

    Public Class Parameters
        Private ReadOnly mList As New List(Of Parameter)
        Public Sub Append(Value As Parameter)
            mList.Add(Value)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                If TypeOf Index Is String Then
                    ' A name with no matching parameter gives Nothing in this stub, unlike ADO,
                    ' which raises an "item cannot be found" error.
                    Return mList.Find(Function(p) String.Equals(p.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                End If
                Return mList(CInt(Index))
            End Get
        End Property
        Friend ReadOnly Property List As List(Of Parameter)
            Get
                Return mList
            End Get
        End Property
    End Class

    Public Class Command
        Public Property CommandText As String = ""
        Public Property CommandType As CommandTypeEnum = CommandTypeEnum.adCmdText
        Public Property CommandTimeout As Integer = 30
        Public ReadOnly Property Parameters As New Parameters()
        Private mConnection As Connection

        Public Property ActiveConnection As Object
            Get
                Return mConnection
            End Get
            Set(value As Object)
                If TypeOf value Is String Then
                    Dim c As New Connection()
                    c.Open(CStr(value))
                    mConnection = c
                Else
                    mConnection = CType(value, Connection)
                End If
            End Set
        End Property

        Public Function CreateParameter(Optional Name As String = "", Optional Type As DataTypeEnum = DataTypeEnum.adEmpty,
                                        Optional Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput,
                                        Optional Size As Integer = 0, Optional Value As Object = Nothing) As Parameter
            Return New Parameter With {.Name = Name, .Type = Type, .Direction = Direction, .Size = Size, .Value = Value}
        End Function

        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional Parameters As Object = Nothing, Optional Options As Integer = -1) As Recordset
            Dim cmd As SqlCommand = ToSqlCommand(Parameters)
            Dim affected As Integer
            Dim rs As Recordset = Recordset.FromCommand(cmd, mConnection, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly, affected)
            RecordsAffected = affected
            Return rs
        End Function

        ''' <summary>The SqlCommand for this command: each ? outside a quoted literal becomes @P1, @P2, ... bound in order.</summary>
        Friend Function ToSqlCommand(Optional values As Object = Nothing) As SqlCommand
            If mConnection Is Nothing Then Throw New InvalidOperationException("The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
            Dim cmd As SqlCommand = mConnection.NewCommand("")
            cmd.CommandTimeout = CommandTimeout
            Dim given As Object() = TryCast(values, Object())
            If CommandType = CommandTypeEnum.adCmdStoredProc Then
                cmd.CommandText = CommandText
                cmd.CommandType = System.Data.CommandType.StoredProcedure
                For i As Integer = 0 To Parameters.Count - 1
                    Dim p As Parameter = Parameters(i)
                    Dim sp As SqlParameter = ToSqlParameter(p, If(p.Name.StartsWith("@"), p.Name, "@" & p.Name), given, i)
                    cmd.Parameters.Add(sp)
                Next
                Return cmd
            End If
            Dim sb As New StringBuilder()
            Dim n As Integer = 0
            Dim quote As Char = Nothing
            For Each ch As Char In CommandText
                If quote <> Nothing Then
                    If ch = quote Then quote = Nothing
                    sb.Append(ch)
                ElseIf ch = "'"c OrElse ch = """"c Then
                    quote = ch
                    sb.Append(ch)
                ElseIf ch = "?"c Then
                    n += 1
                    sb.Append("@P" & n)
                Else
                    sb.Append(ch)
                End If
            Next
            cmd.CommandText = sb.ToString()
            For i As Integer = 0 To n - 1
                Dim p As Parameter = If(i < Parameters.Count, Parameters(i), New Parameter())
                cmd.Parameters.Add(ToSqlParameter(p, "@P" & (i + 1), given, i))
            Next
            Return cmd
        End Function

        Private Shared Function ToSqlParameter(p As Parameter, name As String, given As Object(), i As Integer) As SqlParameter
            Dim v As Object = p.Value
            If given IsNot Nothing AndAlso i < given.Length Then v = given(i)
            Dim sp As New SqlParameter(name, If(v Is Nothing, DBNull.Value, v))
            Select Case p.Type
                Case DataTypeEnum.adVarWChar, DataTypeEnum.adWChar, DataTypeEnum.adLongVarWChar
                    sp.SqlDbType = SqlDbType.NVarChar
                Case DataTypeEnum.adVarChar, DataTypeEnum.adChar, DataTypeEnum.adLongVarChar
                    sp.SqlDbType = SqlDbType.VarChar
            End Select
            If p.Size > 0 AndAlso (sp.SqlDbType = SqlDbType.NVarChar OrElse sp.SqlDbType = SqlDbType.VarChar) Then sp.Size = p.Size
            Select Case p.Direction
                Case ParameterDirectionEnum.adParamOutput : sp.Direction = System.Data.ParameterDirection.Output
                Case ParameterDirectionEnum.adParamInputOutput : sp.Direction = System.Data.ParameterDirection.InputOutput
                Case ParameterDirectionEnum.adParamReturnValue : sp.Direction = System.Data.ParameterDirection.ReturnValue
            End Select
            Return sp
        End Function
    End Class

    ''' <summary>A column of the current row; its value converts like the value itself (Str, CStr, CDbl ...).</summary>
    Public Class Field
        Implements IConvertible
        Private ReadOnly mRs As Recordset
        Private ReadOnly mCol As DataColumn

        Friend Sub New(rs As Recordset, col As DataColumn)
            mRs = rs
            mCol = col
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return mCol.ColumnName
            End Get
        End Property

        Public ReadOnly Property Type As DataTypeEnum
            Get
                ' The type is derived only from the .NET type of the column in this stub. As a
                ' result, char, varchar and nvarchar columns all report adVarWChar, and money
                ' reports adNumeric. In ADO the provider reports the server type instead, such as
                ' adVarChar for varchar or adCurrency for money.
                Return DataTypeOf(mCol.DataType)
            End Get
        End Property

        ''' <summary>Item 7 (ISAUTOINCREMENT) tells whether the server numbers the column itself.</summary>
        Public ReadOnly Property Properties As Properties
            Get
                Dim p As New Properties()
                p.Add("BASECOLUMNNAME", mCol.ColumnName)
                p.Add("BASETABLENAME", "")
                p.Add("BASECATALOGNAME", "")
                p.Add("BASESCHEMANAME", "")
                p.Add("COLLATINGSEQUENCE", 0)
                p.Add("COMPUTEMODE", 0)
                p.Add("DATETIMEPRECISION", 0)
                ' Columns in this stub are built from the reader's field types with AutoIncrement
                ' left at its default, so ISAUTOINCREMENT is False even for an identity column. In
                ' ADO this property is True for a column the server numbers itself.
                p.Add("ISAUTOINCREMENT", mCol.AutoIncrement)
                p.Add("ISCASESENSITIVE", False)
                p.Add("ISSEARCHABLE", 4)
                p.Add("OCTETLENGTH", mCol.MaxLength)
                p.Add("KEYCOLUMN", False)
                Return p
            End Get
        End Property

        Public Property Value As Object
            Get
                Return mRs.CurrentRow()(mCol)
            End Get
            Set(v As Object)
                ' This stub accepts the assignment under any lock type, including adLockReadOnly,
                ' whereas ADO raises an error on a read-only recordset. Here the change only
                ' reaches the server when Update or Delete runs.
                Dim row As DataRow = mRs.CurrentRow()
                If v Is Nothing OrElse v Is DBNull.Value Then
                    row(mCol) = DBNull.Value
                ElseIf mCol.DataType Is GetType(Boolean) AndAlso TypeOf v Is String Then
                    row(mCol) = Boolean.Parse(CStr(v).Trim())
                ElseIf mCol.DataType IsNot GetType(Object) AndAlso Not mCol.DataType.IsInstanceOfType(v) AndAlso TypeOf v Is IConvertible Then
                    row(mCol) = System.Convert.ChangeType(v, mCol.DataType, CultureInfo.CurrentCulture)
                Else
                    row(mCol) = v
                End If
            End Set
        End Property

        Friend Shared Function DataTypeOf(t As System.Type) As DataTypeEnum
            Select Case System.Type.GetTypeCode(t)
                Case TypeCode.String : Return DataTypeEnum.adVarWChar
                Case TypeCode.Int16 : Return DataTypeEnum.adSmallInt
                Case TypeCode.Int32 : Return DataTypeEnum.adInteger
                Case TypeCode.Int64 : Return DataTypeEnum.adBigInt
                Case TypeCode.Byte : Return DataTypeEnum.adUnsignedTinyInt
                Case TypeCode.Single : Return DataTypeEnum.adSingle
                Case TypeCode.Double : Return DataTypeEnum.adDouble
                Case TypeCode.Decimal : Return DataTypeEnum.adNumeric
                Case TypeCode.Boolean : Return DataTypeEnum.adBoolean
                Case TypeCode.DateTime : Return DataTypeEnum.adDBTimeStamp
            End Select
            If t Is GetType(Byte()) Then Return DataTypeEnum.adVarBinary
            If t Is GetType(Guid) Then Return DataTypeEnum.adGUID
            Return DataTypeEnum.adVariant
        End Function

        ''' <summary>A field stands for its value where an Integer is wanted (Value is the default member in ADO).</summary>
        Public Shared Narrowing Operator CType(ByVal f As Field) As Integer
            Return CInt(f.Value)
        End Operator

        Public Overrides Function ToString() As String
            Dim v As Object = Value
            Return If(v Is DBNull.Value, "", System.Convert.ToString(v))
        End Function

        Private Function Conv() As IConvertible
            Dim v As Object = Value
            If v Is DBNull.Value Then Return CType(DBNull.Value, IConvertible)
            Return TryCast(v, IConvertible)
        End Function

        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Dim v As Object = Value
            If v Is DBNull.Value Then Return TypeCode.DBNull
            Return System.Type.GetTypeCode(v.GetType())
        End Function
        Public Function ToBoolean(p As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Conv().ToBoolean(p)
        End Function
        Public Function ToChar(p As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Conv().ToChar(p)
        End Function
        Public Function ToSByte(p As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Conv().ToSByte(p)
        End Function
        Public Function ToByte(p As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Conv().ToByte(p)
        End Function
        Public Function ToInt16(p As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Conv().ToInt16(p)
        End Function
        Public Function ToUInt16(p As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Conv().ToUInt16(p)
        End Function
        Public Function ToInt32(p As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Conv().ToInt32(p)
        End Function
        Public Function ToUInt32(p As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Conv().ToUInt32(p)
        End Function
        Public Function ToInt64(p As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Conv().ToInt64(p)
        End Function
        Public Function ToUInt64(p As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Conv().ToUInt64(p)
        End Function
        Public Function ToSingle(p As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Conv().ToSingle(p)
        End Function
        Public Function ToDouble(p As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Conv().ToDouble(p)
        End Function
        Public Function ToDecimal(p As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Conv().ToDecimal(p)
        End Function
        Public Function ToDateTime(p As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return Conv().ToDateTime(p)
        End Function
        Public Overloads Function ToString(p As IFormatProvider) As String Implements IConvertible.ToString
            Return ToString()
        End Function
        Public Function ToType(t As System.Type, p As IFormatProvider) As Object Implements IConvertible.ToType
            Return Conv().ToType(t, p)
        End Function
    End Class

    Public Class Fields
        Private ReadOnly mRs As Recordset
        Friend Sub New(rs As Recordset)
            mRs = rs
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return mRs.Table.Columns.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Dim col As DataColumn
                If TypeOf Index Is String Then
                    col = mRs.Table.Columns(CStr(Index))
                Else
                    Dim i As Integer = CInt(Index)
                    col = If(i >= 0 AndAlso i < mRs.Table.Columns.Count, mRs.Table.Columns(i), Nothing)
                End If
                If col Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                Return New Field(mRs, col)
            End Get
        End Property
    End Class

    Public Class Recordset
        Private mTable As DataTable
        Private mPos As Integer
        Private mState As Integer = ObjectStateEnum.adStateClosed
        Private mCursor As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly
        Private mLock As LockTypeEnum = LockTypeEnum.adLockReadOnly
        Private mConnection As Connection
        Private mSource As String
        Private mOwnConnection As Boolean

        Public Property CursorType As CursorTypeEnum
            Get
                Return mCursor
            End Get
            Set(value As CursorTypeEnum)
                mCursor = value
            End Set
        End Property

        Public Property LockType As LockTypeEnum
            Get
                Return mLock
            End Get
            Set(value As LockTypeEnum)
                mLock = value
            End Set
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return mState
            End Get
        End Property

        ''' <summary>Source: SQL text or a Command; ActiveConnection: a Connection or a connection string
        ''' (may be left out when Source is a Command).</summary>
        Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing,
                        Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified,
                        Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
            If mState = ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            If CursorType <> CursorTypeEnum.adOpenUnspecified Then mCursor = CursorType
            If LockType <> LockTypeEnum.adLockUnspecified Then mLock = LockType
            Dim cmd As SqlCommand
            If TypeOf Source Is Command Then
                Dim c As Command = CType(Source, Command)
                cmd = c.ToSqlCommand()
                mConnection = CType(c.ActiveConnection, Connection)
            Else
                mOwnConnection = TypeOf ActiveConnection Is String
                If mOwnConnection Then
                    mConnection = New Connection()
                    mConnection.Open(CStr(ActiveConnection))
                Else
                    mConnection = CType(ActiveConnection, Connection)
                End If
                If mConnection Is Nothing Then Throw New InvalidOperationException("The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
                cmd = mConnection.NewCommand(CStr(Source))
            End If
            mSource = cmd.CommandText
            Load(cmd)
        End Sub

        Friend Shared Function FromCommand(cmd As SqlCommand, conn As Connection, cursor As CursorTypeEnum, lock As LockTypeEnum, ByRef affected As Integer) As Recordset
            Dim rs As New Recordset With {.mConnection = conn, .mCursor = cursor, .mLock = lock, .mSource = cmd.CommandText}
            affected = rs.Load(cmd)
            Return rs
        End Function

        ''' <summary>Runs the command and keeps its first result set (an empty closed-state table when it returns none).</summary>
        Private Function Load(cmd As SqlCommand) As Integer
            Dim table As DataTable = Nothing
            Dim affected As Integer
            Using r As SqlDataReader = cmd.ExecuteReader()
                Do
                    If table Is Nothing AndAlso r.FieldCount > 0 Then
                        table = New DataTable()
                        For i As Integer = 0 To r.FieldCount - 1
                            Dim name As String = r.GetName(i)
                            Dim unique As String = name
                            Dim k As Integer = 1
                            While table.Columns.Contains(unique)
                                unique = name & k : k += 1
                            End While
                            table.Columns.Add(unique, r.GetFieldType(i))
                        Next
                        Dim values(r.FieldCount - 1) As Object
                        While r.Read()
                            r.GetValues(values)
                            table.Rows.Add(values)
                        End While
                        table.AcceptChanges()
                    End If
                Loop While r.NextResult()
                affected = r.RecordsAffected
            End Using
            mTable = table
            mPos = 0
            ' A statement that returns no rows gives a closed recordset, as in ADO.
            mState = If(table Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            If mTable Is Nothing Then mTable = New DataTable()
            Return affected
        End Function

        Public Sub Close()
            If mState <> ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            mState = ObjectStateEnum.adStateClosed
            mTable = Nothing
            If mOwnConnection Then mConnection.Close()
            mOwnConnection = False
        End Sub

        Friend ReadOnly Property Table As DataTable
            Get
                If mState <> ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
                Return mTable
            End Get
        End Property

        Friend Function CurrentRow() As DataRow
            If EOF OrElse BOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Return VisibleRows()(mPos)
        End Function

        ''' <summary>The records in cursor order (deleted ones left out); built once per table.</summary>
        Private Function VisibleRows() As List(Of DataRow)
            If mRows Is Nothing OrElse mRowsOf IsNot Table Then
                mRows = New List(Of DataRow)
                For Each r As DataRow In Table.Rows
                    If r.RowState <> DataRowState.Deleted Then mRows.Add(r)
                Next
                mRowsOf = Table
            End If
            Return mRows
        End Function
        Private mRows As List(Of DataRow)
        Private mRowsOf As DataTable

        Private ReadOnly Property Count As Integer
            Get
                Return VisibleRows().Count
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        ''' <summary>rs("col") is rs.Fields("col").</summary>
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return Fields(Index)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return mPos >= Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return mPos < 0 OrElse Count = 0
            End Get
        End Property

        ''' <summary>1-based position of the current record; -1 (unknown) for an empty recordset, -2 at BOF, -3 at EOF.</summary>
        Public Property AbsolutePosition As Integer
            Get
                Dim n As Integer = Count
                If n = 0 Then Return -1
                If mPos < 0 Then Return -2
                If mPos >= n Then Return -3
                Return mPos + 1
            End Get
            Set(value As Integer)
                If value < 1 OrElse value > Count Then Throw New ArgumentOutOfRangeException(NameOf(AbsolutePosition))
                mPos = value - 1
            End Set
        End Property

        ''' <summary>The number of records; -1 on a forward-only cursor, as in ADO.</summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                Dim n As Integer = Count
                If mCursor = CursorTypeEnum.adOpenForwardOnly Then Return -1
                Return n
            End Get
        End Property

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            ' Moving off an added or edited record does not write it in this stub. In ADO, a move
            ' made before calling Update saves the pending changes automatically.
            mPos += 1
        End Sub

        Public Sub MovePrevious()
            If BOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            ' This stub also steps back on a forward-only cursor, whereas ADO raises an error when
            ' the cursor cannot move backward.
            mPos -= 1
        End Sub

        Public Sub MoveFirst()
            ' On an open but empty recordset this stub sets the position without error, so BOF and
            ' EOF both stay True. ADO raises an error for MoveFirst when BOF and EOF are both
            ' True.
            If Table Is Nothing Then Return
            mPos = 0
        End Sub

        Public Sub MoveLast()
            ' On an empty recordset this stub silently leaves the position at 0, whereas ADO
            ' raises an error for MoveLast when BOF and EOF are both True.
            mPos = Math.Max(0, Count - 1)
        End Sub

        ''' <summary>Adds an empty record and makes it current; Update writes it.</summary>
        Public Sub AddNew()
            CheckUpdatable()
            Dim row As DataRow = Table.NewRow()
            Table.Rows.Add(row)
            VisibleRows().Add(row)
            mPos = Count - 1
        End Sub

        ''' <summary>Writes the changed and added records to the table they came from, with commands built by SqlCommandBuilder from the source query.</summary>
        Public Sub Update()
            CheckUpdatable()
            If Table.GetChanges() Is Nothing Then Return
            Using da As New SqlDataAdapter(mConnection.NewCommand(mSource))
                Using cb As New SqlCommandBuilder(da)
                    Dim derived As Boolean
                    Try
                        da.UpdateCommand = cb.GetUpdateCommand()
                        da.InsertCommand = cb.GetInsertCommand()
                        da.DeleteCommand = cb.GetDeleteCommand()
                        derived = True
                    Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is SqlException
                        ' The server gave no key information for the query (a table without a key):
                        ' the rows are written by their original values, as ADO does then.
                    End Try
                    If derived Then
                        da.Update(Table)
                    Else
                        WriteByValues()
                    End If
                End Using
            End Using
        End Sub

        ''' <summary>Writes each changed row to the source table (the first name after FROM in the query):
        ''' UPDATE or DELETE where every column of the recordset still holds its original value, INSERT of the set columns.</summary>
        Private Sub WriteByValues()
            Dim m As Match = Regex.Match(mSource, "\bFROM\s+((\[[^\]]+\]|[\w#]+)(\.(\[[^\]]+\]|\w*))*)", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New InvalidOperationException("Insufficient base table information for updating or refreshing.")
            Dim target As String = m.Groups(1).Value
            ' The query's own condition (a one-table query without an alias) narrows the rows further.
            Dim rest As Match = Regex.Match(mSource.Substring(m.Index + m.Length), "^\s+WHERE\s+(.*?)(\s+ORDER\s+BY\s.*)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim sourceWhere As String = If(rest.Success, "(" & rest.Groups(1).Value & ")", Nothing)
            For Each row As DataRow In Table.Rows.Cast(Of DataRow)().ToList()
                If row.RowState = DataRowState.Unchanged Then Continue For
                Dim cmd As SqlCommand = mConnection.NewCommand("")
                Dim names As New List(Of String), values As New List(Of String), where As New List(Of String)
                If sourceWhere IsNot Nothing Then where.Add(sourceWhere)
                Dim n As Integer = 0
                For Each col As DataColumn In Table.Columns
                    Dim name As String = "[" & col.ColumnName.Replace("]", "]]") & "]"
                    Dim changed As Boolean = row.RowState = DataRowState.Modified AndAlso
                                             Not Object.Equals(row(col, DataRowVersion.Original), row(col, DataRowVersion.Current))
                    If changed OrElse (row.RowState = DataRowState.Added AndAlso row(col) IsNot DBNull.Value) Then
                        n += 1
                        names.Add(name)
                        values.Add("@v" & n)
                        cmd.Parameters.AddWithValue("@v" & n, row(col))
                    End If
                    If row.RowState <> DataRowState.Added Then
                        Dim orig As Object = row(col, DataRowVersion.Original)
                        If orig Is DBNull.Value Then
                            where.Add(name & " IS NULL")
                        Else
                            n += 1
                            where.Add(name & "=@o" & n)
                            cmd.Parameters.AddWithValue("@o" & n, orig)
                        End If
                    End If
                Next
                Select Case row.RowState
                    Case DataRowState.Added
                        cmd.CommandText = If(names.Count = 0, "INSERT INTO " & target & " DEFAULT VALUES",
                            "INSERT INTO " & target & " (" & String.Join(",", names) & ") VALUES (" & String.Join(",", values) & ")")
                    Case DataRowState.Deleted
                        cmd.CommandText = "DELETE FROM " & target & " WHERE " & String.Join(" AND ", where)
                    Case Else
                        If names.Count = 0 Then row.AcceptChanges() : Continue For
                        cmd.CommandText = "UPDATE " & target & " SET " & String.Join(",", names.Select(Function(x, i) x & "=" & values(i))) &
                                          " WHERE " & String.Join(" AND ", where)
                End Select
                Dim affected As Integer = cmd.ExecuteNonQuery()
                If affected = 0 Then Throw New InvalidOperationException("Row cannot be located for updating. Some values may have been changed since it was last read.")
                If affected > 1 Then Throw New InvalidOperationException("Key column information is insufficient or incorrect. Too many rows were affected by update.")
                row.AcceptChanges()
            Next
        End Sub

        ''' <summary>
        ''' AffectRecords is ignored in this stub, so only the current record is deleted. The row is
        ''' also dropped from the visible rows, which makes the following record current at once and
        ''' leaves EOF True if it was the last one; a MoveNext straight after Delete therefore skips
        ''' a record. In ADO the deleted record stays current until the cursor moves.
        ''' </summary>
        Public Sub Delete(Optional AffectRecords As Integer = 1)
            CheckUpdatable()
            Dim row As DataRow = CurrentRow()
            row.Delete()
            VisibleRows().Remove(row)
            Update()
        End Sub

        Private Sub CheckUpdatable()
            If mLock = LockTypeEnum.adLockReadOnly OrElse mLock = LockTypeEnum.adLockUnspecified Then
                Throw New InvalidOperationException("Current Recordset does not support updating. This may be a limitation of the provider, or of the selected locktype.")
            End If
        End Sub

        ''' <summary>A second recordset over the same records with its own current record.</summary>
        Public Function Clone(Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified) As Recordset
            Dim rs As New Recordset With {.mTable = Table, .mConnection = mConnection, .mSource = mSource, .mCursor = mCursor,
                                          .mLock = If(LockType = LockTypeEnum.adLockUnspecified, mLock, LockType), .mState = mState}
            Return rs
        End Function
    End Class

    ''' <summary>The coclass name of Recordset.</summary>
    Public Class RecordsetClass
        Inherits Recordset
    End Class

End Namespace
