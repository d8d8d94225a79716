' Declares managed views of MSHTML COM interfaces, so the forms can reach the document, its
' selection and text ranges, element collections and elements through COM calls. Each member
' carries the DispId that MSHTML assigns it, and for the interfaces marked InterfaceIsIDispatch
' the call is routed by that DispId rather than by declaration order. A typical path goes from
' IHTMLDocument2.selection to createRange, whose result is cast to IHTMLTxtRange for pasteHTML or
' execCommand. HTMLImg reuses DispHTMLImg's GUID and inherits its members.
Imports CodeProject.Show
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices


Namespace Global.mshtml
<ComImport, Guid("3050F21F-98B5-11CF-BB82-00AA00BDCE0B"), DefaultMember("item")>
Public Interface IHTMLElementCollection
    Inherits IEnumerable
    ''' <summary>
    ''' DispId -4 is the standard new-enum member; the custom marshaler wraps the returned COM
    ''' enumerator as an IEnumerator, so For Each works over the collection.
    ''' </summary>
    <DispId(-4)>
    Overloads Function GetEnumerator() As <MarshalAs(UnmanagedType.CustomMarshaler, MarshalType:="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")> IEnumerator
    ''' <summary>
    ''' DispId 0 is the default member, matching DefaultMember("item"); both arguments are optional
    ''' and travel as VARIANTs, so a name or an index can be passed.
    ''' </summary>
    <DispId(0)>
    Function item(<[In], [Optional], MarshalAs(UnmanagedType.Struct)>
                  name As [Object],
                  <[In], [Optional], MarshalAs(UnmanagedType.Struct)>
                  index As [Object]) As <MarshalAs(UnmanagedType.IDispatch)> [Object]
End Interface

<ComImport, Guid("3050F220-98B5-11CF-BB82-00AA00BDCE0B")>
Public Interface IHTMLTxtRange
    <DispId(1003)>
    ReadOnly Property htmlText As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(1006)>
    Function parentElement() As <MarshalAs(UnmanagedType.Interface)> IHTMLElement
    <DispId(1026)>
    Sub pasteHTML(<[In](), MarshalAs(UnmanagedType.BStr)> html As [String])
    ''' <summary>
    ''' showUI defaults to False and value is an optional VARIANT; the Boolean result is whatever
    ''' MSHTML returns for the command.
    ''' </summary>
    <DispId(1033)>
    Function execCommand(<[In](), MarshalAs(UnmanagedType.BStr)> cmdID As [String],
                         <[In](), [Optional]>
                         <DefaultParameterValue(False)> showUI As Boolean,
                         <[In](), MarshalAs(UnmanagedType.[Struct]), [Optional]> value As [Object]) As Boolean
End Interface

<ComImport, Guid("3050F25A-98B5-11CF-BB82-00AA00BDCE0B")>
Public Interface IHTMLSelectionObject
    <DispId(1001)>
    Function createRange() As <MarshalAs(UnmanagedType.IDispatch)> [Object]
End Interface

<[ComImport](),
InterfaceType(ComInterfaceType.InterfaceIsIDispatch),
Guid("3050F51C-98B5-11CF-BB82-00AA00BDCE0B")>
Public Interface DispHTMLImg
    ''' <summary>
    ''' PreserveSig keeps the raw COM result instead of turning a failing HRESULT into an exception;
    ''' lFlags defaults to 1.
    ''' </summary>
    <MethodImpl(MethodImplOptions.PreserveSig), DispId(-2147417611)>
     Sub setAttribute(<[In], MarshalAs(UnmanagedType.BStr)> strAttributeName As [String], <[In], MarshalAs(UnmanagedType.Struct)> AttributeValue As [Object], <[In]> Optional lFlags As Integer = 1)
    <DispId(1003)> Property src() As <MarshalAs(UnmanagedType.BStr)> [String]
    <DispId(-2147418107)> Property width() As Integer
End Interface

''' <summary>
''' The document, dispatch-only with MSHTML's own DispIds: only the members that the forms call.
''' </summary>
<[ComImport](),
InterfaceType(ComInterfaceType.InterfaceIsIDispatch),
Guid("332C4425-26CB-11D0-B483-00C04FD90119")>
Public Interface IHTMLDocument2
    <DispId(1011)>
    ReadOnly Property images As <MarshalAs(UnmanagedType.Interface)> IHTMLElementCollection
    <DispId(1017)>
    ReadOnly Property selection As <MarshalAs(UnmanagedType.Interface)> IHTMLSelectionObject
    ''' <summary>
    ''' The new element comes back typed as IHTMLElement, ready for setAttribute or innerHTML.
    ''' </summary>
    <DispId(1067)>
    Function createElement(<[In], MarshalAs(UnmanagedType.BStr)> eTag As [String]) As <MarshalAs(UnmanagedType.Interface)> IHTMLElement
End Interface

<[ComImport](),
InterfaceType(ComInterfaceType.InterfaceIsIDispatch),
Guid("3050F1FF-98B5-11CF-BB82-00AA00BDCE0B")>
Public Interface IHTMLElement
    ''' <summary>
    ''' Uses the same DispId as DispHTMLImg.setAttribute, so either view reaches the same member on
    ''' an image.
    ''' </summary>
    <DispId(-2147417611)>
    Sub setAttribute(<[In], MarshalAs(UnmanagedType.BStr)> strAttributeName As [String], <[In], MarshalAs(UnmanagedType.Struct)> AttributeValue As [Object], <[In]> Optional lFlags As Integer = 1)
    <DispId(-2147417609)>
    Function removeAttribute(<[In], MarshalAs(UnmanagedType.BStr)> strAttributeName As [String], <[In]> Optional lFlags As Integer = 1) As Boolean
    <DispId(-2147417086)> Property innerHTML() As <MarshalAs(UnmanagedType.BStr)> [String]
    <DispId(-2147417084)> Property outerHTML() As <MarshalAs(UnmanagedType.BStr)> [String]
End Interface

''' <summary>
''' The image element as the forms use it: src and width come from DispHTMLImg, which it extends.
''' </summary>
<[ComImport](),
InterfaceType(ComInterfaceType.InterfaceIsIDispatch),
Guid("3050F51C-98B5-11CF-BB82-00AA00BDCE0B")>
Public Interface HTMLImg
    Inherits DispHTMLImg
End Interface

End Namespace
