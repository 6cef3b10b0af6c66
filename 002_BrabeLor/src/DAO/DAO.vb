' Declares COM interop interfaces for part of the DAO object model, plus two enums of its
' constants. Each interface is bound to its COM counterpart by Guid and TypeIdentifier, and each
' member to a dispatch slot by DispId, so member order and ids have to agree with the COM type.
' Data is reached through a chain: OpenDatabase on the engine or a Workspace returns a Database,
' and Database.OpenRecordset returns a Recordset. That Recordset is walked with EOF and MoveNext
' while values are read through Fields, then closed. Workspace adds BeginTrans, CommitTrans and
' Rollback around such work.
Imports BrabeLor
Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace Global.DAO
    ''' <summary>
    ''' DefaultMember together with DispId 0 on TableDefs makes the table definitions the default
    ''' member, so indexing a Database reads that collection.
    ''' </summary>
    <ComImport(), Guid("00000071-0000-0010-8000-00AA006D2EA4"), TypeIdentifier(), DefaultMember("TableDefs")> _
    Public Interface Database
        Inherits _DAO
        <DispId(0)> _
        ReadOnly Property TableDefs() As <MarshalAs(UnmanagedType.Interface)> TableDefs
        <DispId(1610809358)> _
        Sub Close()
        <DispId(1610809359)> _
        Sub Execute(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal Query As [String], <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal Options As [Object])
        <DispId(1610809382)> _
        Sub NewPassword(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal bstrOld As [String], <[In](), MarshalAs(UnmanagedType.BStr)> ByVal bstrNew As [String])
        <DispId(1610809383)> _
        Function OpenRecordset(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal Name As [String], <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal [Type] As [Object], <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> Optional ByVal Options As [Object] = Nothing, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> Optional ByVal LockEdit As [Object] = Nothing) As <MarshalAs(UnmanagedType.Interface)> Recordset
    End Interface

    ''' <summary>
    ''' The TypeIdentifier scope and name link this enum to DAO.RecordsetTypeEnum for type
    ''' equivalence. Each value is a separate power of two.
    ''' </summary>
    <TypeIdentifier("00025e01-0000-0000-c000-000000000046", "DAO.RecordsetTypeEnum")> _
    Public Enum RecordsetTypeEnum
        dbOpenTable = 1
        dbOpenDynaset = 2
        dbOpenSnapshot = 4
        dbOpenForwardOnly = 8
        dbOpenDynamic = 16
    End Enum

    ''' <summary>
    ''' Every option is a distinct bit, so options combine with Or. For example, dbReadOnly Or
    ''' dbFailOnError gives 4 + 128 = 132.
    ''' </summary>
    <TypeIdentifier("00025e01-0000-0000-c000-000000000046", "DAO.RecordsetOptionEnum")> _
    Public Enum RecordsetOptionEnum
        dbDenyWrite = 1
        dbDenyRead = 2
        dbReadOnly = 4
        dbAppendOnly = 8
        dbInconsistent = 16
        dbConsistent = 32
        dbSQLPassThrough = 64
        dbFailOnError = 128
        dbForwardOnly = 256
        dbSeeChanges = 512
        dbRunAsync = 1024
        dbExecDirect = 2048
    End Enum

    <ComImport(), Guid("0000004B-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
    Public Interface TableDefs
        Inherits _DynaCollection
        <DispId(0)> _
        ReadOnly Default Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As [Object]) As <MarshalAs(UnmanagedType.Interface)> TableDef
    End Interface

    ''' <summary>
    ''' Databases is the default member, so indexing a Workspace returns one of its open databases.
    ''' </summary>
    <ComImport(), Guid("00000039-0000-0010-8000-00AA006D2EA4"), TypeIdentifier(), DefaultMember("Databases")> _
    Public Interface Workspace
        Inherits _DAO
        <DispId(0)> _
        ReadOnly Property Databases() As <MarshalAs(UnmanagedType.Interface)> Databases
        <DispId(1610809354)> _
        Sub BeginTrans()
        <DispId(1610809355)> _
        Sub CommitTrans(<[In]()> Optional ByVal Options As Integer = 0)
        <DispId(1610809357)> _
        Sub Rollback()
        <DispId(1610809358)> _
        Function OpenDatabase(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal Name As [String], <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal Options As [Object], <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal [ReadOnly] As [Object], <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal Connect As [Object]) As <MarshalAs(UnmanagedType.Interface)> Database
    End Interface

    <ComImport(), Guid("00000021-0000-0010-8000-00AA006D2EA4"), TypeIdentifier(), DefaultMember("Workspaces")> _
    Public Interface _DBEngine
        Inherits _DAO
        <DispId(0)> _
        ReadOnly Property Workspaces() As <MarshalAs(UnmanagedType.Interface)> Workspaces
        ''' <summary>
        ''' This opens on the engine itself instead of going through a Workspace picked from
        ''' Workspaces.
        ''' </summary>
        <DispId(1610809358)> _
        Function OpenDatabase(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal Name As [String], <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal Options As [Object], <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal [ReadOnly] As [Object], <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal Connect As [Object]) As <MarshalAs(UnmanagedType.Interface)> Database
        <DispId(1610809373)> _
        Sub SetOption(<[In]()> ByVal [Option] As Integer, <[In](), MarshalAs(UnmanagedType.Struct)> ByVal Value As [Object])
    End Interface

    <ComImport(), Guid("00000031-0000-0010-8000-00AA006D2EA4"), TypeIdentifier(), DefaultMember("Fields")> _
    Public Interface Recordset
        Inherits _DAO
        <DispId(105)> _
        ReadOnly Property EOF() As Boolean
        <DispId(0)> _
        ReadOnly Property Fields() As <MarshalAs(UnmanagedType.Interface)> Fields
        <DispId(133)> _
        Sub Close()
        <DispId(143)> _
        Sub MoveNext()
    End Interface

    <ComImport(), Guid("00000053-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
    Public Interface Fields
        Inherits _DynaCollection
        <DispId(0)> _
        ReadOnly Default Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As [Object]) As <MarshalAs(UnmanagedType.Interface)> Field
    End Interface

    <ComImport(), Guid("00000073-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
    Public Interface Databases
        Inherits _Collection
        <DispId(0)> _
        ReadOnly Default Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As [Object]) As <MarshalAs(UnmanagedType.Interface)> Database
    End Interface

    <ComImport(), Guid("0000003B-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
    Public Interface Workspaces
        Inherits _DynaCollection
        <DispId(0)> _
        ReadOnly Default Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As [Object]) As <MarshalAs(UnmanagedType.Interface)> Workspace
    End Interface
End Namespace
