''' <summary>
''' Declares two IDispatch-based COM interfaces with fixed GUIDs: an event interface whose member
''' receives a message string, and a method interface whose member takes the same string.
''' </summary>
<System.Runtime.InteropServices.Guid("3D99A858-8A0E-4B0B-BAB2-636C10919417"), _
System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface iDatabaseEvents
    <System.Runtime.InteropServices.DispId(1)>
    Sub TestEvent(sMessage As String)
End Interface

<System.Runtime.InteropServices.Guid("45926B7B-A059-410A-A7DF-94D10BC05325"), _
System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface iDatabaseMethods
    ''' <summary>
    ''' Late-bound COM clients call this member by dispatch ID 2, so changing the DispId or the
    ''' interface GUID breaks existing callers.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)>
    Sub CallTestEvent(sMessage As String)
End Interface
