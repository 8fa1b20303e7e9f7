' Declares COM interface stubs for ADOX collections, matched to the real types by GUID through
' TypeIdentifier type equivalence. Tables and Columns inherit _Collection and return Table and
' Column through an indexed Item.
Imports TrainDBPlus
Imports System.Runtime.InteropServices

Namespace Global.ADOX
    <ComImport(), Guid("00000512-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
    Public Interface _Collection
    End Interface

    <ComImport(), Guid("00000611-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
    Public Interface Tables
        Inherits _Collection
        ''' <summary>
        ''' DispId(0) makes Item the default member, and Index is marshalled as a VARIANT.
        ''' </summary>
        <DispId(0)> Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As Object) As <MarshalAs(UnmanagedType.Interface)> Table
    End Interface

    <ComImport(), TypeIdentifier(), Guid("00000617-0000-0010-8000-00AA006D2EA4")> _
    Public Interface Table
    End Interface

    <ComImport(), Guid("0000061D-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
    Public Interface Columns
        Inherits _Collection
        ''' <summary>
        ''' Same default-member pattern as Tables.Item.
        ''' </summary>
        <DispId(0)> Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As Object) As <MarshalAs(UnmanagedType.Interface)> Column
    End Interface

    <ComImport(), Guid("00000623-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
    Public Interface Column
    End Interface

End Namespace
