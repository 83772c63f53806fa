Imports System.Runtime.InteropServices

''' <summary>
''' The OLE view interface (IViewObject, ole2.h) a COM object such as an HTML document exposes to
''' draw itself into a device context. Declared here for interop; the methods keep the vtable order.
''' </summary>
<ComImport(), Guid("0000010d-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Public Interface IViewObject

    ''' <summary>Draws the object's aspect into hdcDraw within lprcBounds.</summary>
    <PreserveSig()>
    Function Draw(<MarshalAs(UnmanagedType.U4)> ByVal dwDrawAspect As Integer, ByVal lindex As Integer, ByVal pvAspect As IntPtr, ByVal ptd As IntPtr, ByVal hdcTargetDev As IntPtr, ByVal hdcDraw As IntPtr, <MarshalAs(UnmanagedType.Struct)> ByRef lprcBounds As Rectangle, <MarshalAs(UnmanagedType.Struct)> ByRef lprcWBounds As Rectangle, ByVal pfnContinue As IntPtr, <MarshalAs(UnmanagedType.U4)> ByVal dwContinue As Integer) As Integer

    ''' <summary>Gets the logical palette the object would draw with.</summary>
    <PreserveSig()>
    Function GetColorSet(<MarshalAs(UnmanagedType.U4)> ByVal dwDrawAspect As Integer, ByVal lindex As Integer, ByVal pvAspect As IntPtr, ByVal ptd As IntPtr, ByVal hicTargetDev As IntPtr, ByRef ppColorSet As IntPtr) As Integer

    ''' <summary>Freezes the drawn representation of an aspect.</summary>
    <PreserveSig()>
    Function Freeze(<MarshalAs(UnmanagedType.U4)> ByVal dwDrawAspect As Integer, ByVal lindex As Integer, ByVal pvAspect As IntPtr, ByRef pdwFreeze As Integer) As Integer

    ''' <summary>Releases a freeze made by Freeze.</summary>
    <PreserveSig()>
    Function Unfreeze(<MarshalAs(UnmanagedType.U4)> ByVal dwFreeze As Integer) As Integer

    ''' <summary>Sets up a connection for view change notifications.</summary>
    <PreserveSig()>
    Function SetAdvise(<MarshalAs(UnmanagedType.U4)> ByVal aspects As Integer, <MarshalAs(UnmanagedType.U4)> ByVal advf As Integer, ByVal pAdvSink As IntPtr) As Integer

    ''' <summary>Gets the connection set by SetAdvise.</summary>
    <PreserveSig()>
    Function GetAdvise(ByRef paspects As Integer, ByRef advf As Integer, ByRef pAdvSink As IntPtr) As Integer

End Interface
