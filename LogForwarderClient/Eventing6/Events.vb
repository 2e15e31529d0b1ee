' The Eventing 6 wrapper over the Windows Event Log API (wevtapi.dll), with what the wizard calls.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Xml
Imports Microsoft.Win32.SafeHandles

Namespace Eventing6

    ''' <summary>
    ''' The values match the Windows EvtQuery flags and are combined with Or by callers: the path
    ''' names a channel, and results are read oldest first.
    ''' </summary>
    Public Enum QueryFlags
        EvtQueryChannelPath = &H1
        EvtQueryForwardDirection = &H100
    End Enum

    Public Enum RenderFlags
        EvtRenderEventXml = 1
    End Enum

    ''' <summary>
    ''' An event log handle, closed by EvtClose.
    ''' </summary>
    Public Class SafeEventHandle
        Inherits SafeHandleZeroOrMinusOneIsInvalid

        ''' <summary>
        ''' Passing True makes the handle owned, so Dispose or finalization calls ReleaseHandle. A
        ''' zero or -1 value counts as invalid, and then ReleaseHandle is not called.
        ''' </summary>
        Public Sub New(ByVal handle As IntPtr)
            MyBase.New(True)
            SetHandle(handle)
        End Sub

        ''' <summary>
        ''' Returns the raw pointer for the wevtapi calls that take an IntPtr. The SafeEventHandle
        ''' must stay undisposed while that value is in use.
        ''' </summary>
        Public Shadows ReadOnly Property Handle() As IntPtr
            Get
                Return DangerousGetHandle()
            End Get
        End Property

        Protected Overrides Function ReleaseHandle() As Boolean
            ' EvtClose's Boolean result becomes ReleaseHandle's result. Close is Friend so this
            ' class can reach it.
            Return Events.Close(DangerousGetHandle())
        End Function
    End Class

    Public Module Events
        Public Const ERROR_SUCCESS As Integer = 0
        ''' <summary>
        ''' These Win32 codes are read from Marshal.GetLastWin32Error, which works because every
        ''' import sets SetLastError.
        ''' </summary>
        Public Const ERROR_NO_MORE_ITEMS As Integer = 259
        Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122
        Private Const EvtFormatMessageEvent As Integer = 1

        <DllImport("wevtapi.dll", EntryPoint:="EvtQuery", CharSet:=CharSet.Unicode, SetLastError:=True)>
        Public Function Query(ByVal session As IntPtr, ByVal path As String, ByVal queryText As String, ByVal flags As QueryFlags) As IntPtr
        End Function

        ''' <summary>
        ''' Fills events with up to eventsSize handles and sets returned to the count. It returns
        ''' False at the end of the results, with ERROR_NO_MORE_ITEMS as the last error.
        ''' </summary>
        <DllImport("wevtapi.dll", EntryPoint:="EvtNext", SetLastError:=True)>
        Public Function [Next](ByVal resultSet As IntPtr, ByVal eventsSize As Integer, <[In](), Out()> ByVal events() As IntPtr,
                               ByVal timeout As Integer, ByVal flags As Integer, ByRef returned As Integer) As <MarshalAs(UnmanagedType.Bool)> Boolean
        End Function

        <DllImport("wevtapi.dll", EntryPoint:="EvtClose", SetLastError:=True)>
        Friend Function Close(ByVal handle As IntPtr) As <MarshalAs(UnmanagedType.Bool)> Boolean
        End Function

        <DllImport("wevtapi.dll", EntryPoint:="EvtRender", SetLastError:=True)>
        Private Function Render(ByVal context As IntPtr, ByVal fragment As IntPtr, ByVal flags As RenderFlags, ByVal bufferSize As Integer,
                                ByVal buffer As IntPtr, ByRef bufferUsed As Integer, ByRef propertyCount As Integer) As <MarshalAs(UnmanagedType.Bool)> Boolean
        End Function

        <DllImport("wevtapi.dll", EntryPoint:="EvtFormatMessage", SetLastError:=True)>
        Private Function FormatMessage(ByVal publisherMetadata As IntPtr, ByVal eventHandle As IntPtr, ByVal messageId As Integer, ByVal valueCount As Integer,
                                       ByVal values As IntPtr, ByVal flags As Integer, ByVal bufferSize As Integer, ByVal buffer As IntPtr,
                                       ByRef bufferUsed As Integer) As <MarshalAs(UnmanagedType.Bool)> Boolean
        End Function

        <DllImport("wevtapi.dll", EntryPoint:="EvtOpenChannelEnum", SetLastError:=True)>
        Private Function OpenChannelEnum(ByVal session As IntPtr, ByVal flags As Integer) As IntPtr
        End Function

        <DllImport("wevtapi.dll", EntryPoint:="EvtNextChannelPath", SetLastError:=True)>
        Private Function NextChannelPath(ByVal channelEnum As IntPtr, ByVal bufferSize As Integer, ByVal buffer As IntPtr,
                                         ByRef bufferUsed As Integer) As <MarshalAs(UnmanagedType.Bool)> Boolean
        End Function

        ''' <summary>
        ''' The delegate has the same shape for each size-then-fill API, so GetString can drive
        ''' rendering, message formatting and channel enumeration alike.
        ''' </summary>
        Private Delegate Function FillBuffer(ByVal size As Integer, ByVal buffer As IntPtr, ByRef used As Integer) As Boolean

        ''' <summary>
        ''' The API's two calls: the first asks the size (in units of unitSize bytes), the second
        ''' fills a buffer of that size. Nothing where the API has no more items.
        ''' </summary>
        Private Function GetString(ByVal fill As FillBuffer, ByVal unitSize As Integer) As String
            Dim used As Integer
            ' The first call passes size 0 and no buffer only to learn the needed size in used.
            ' Failing with ERROR_INSUFFICIENT_BUFFER is the expected outcome, and any other error
            ' except ERROR_NO_MORE_ITEMS throws.
            If Not fill(0, IntPtr.Zero, used) Then
                Dim err As Integer = Marshal.GetLastWin32Error()
                If err = ERROR_NO_MORE_ITEMS Then Return Nothing
                If err <> ERROR_INSUFFICIENT_BUFFER Then Throw New Win32Exception(err)
            End If
            ' used is in the API's units. A report of 10 characters with unitSize 2 allocates 20
            ' bytes, while EvtRender's byte count uses unitSize 1.
            Dim buffer As IntPtr = Marshal.AllocHGlobal(used * unitSize)
            Try
                If Not fill(used, buffer, used) Then Throw New Win32Exception(Marshal.GetLastWin32Error())
                ' The buffer is read as UTF-16 up to its first null character.
                Return Marshal.PtrToStringUni(buffer)
            Finally
                ' Finally frees the unmanaged buffer both when the second call throws and after
                ' the string has been copied out.
                Marshal.FreeHGlobal(buffer)
            End Try
        End Function

        Public Function RenderEventToXml(ByVal eventHandle As SafeEventHandle, ByVal flags As RenderFlags) As String
            Dim propertyCount As Integer
            ' A zero render context is passed and propertyCount is captured but not used. unitSize
            ' 1 because EvtRender reports bytes.
            Return GetString(Function(size As Integer, buffer As IntPtr, ByRef used As Integer) _
                Render(IntPtr.Zero, eventHandle.Handle, flags, size, buffer, used, propertyCount), 1)
        End Function

        ''' <summary>
        ''' The event's message. No publisher metadata is opened: the events carry their rendered
        ''' message (RenderingInfo), as forwarded events do. Throws where the event has none.
        ''' </summary>
        Public Function FormatEventAsText(ByVal eventHandle As SafeEventHandle) As String
            ' unitSize 2 because EvtFormatMessage reports its size in characters. A zero metadata
            ' handle means only the message carried in the event itself can be formatted.
            Return GetString(Function(size As Integer, buffer As IntPtr, ByRef used As Integer) _
                FormatMessage(IntPtr.Zero, eventHandle.Handle, 0, 0, IntPtr.Zero, EvtFormatMessageEvent, size, buffer, used), 2)
        End Function

        ''' <summary>
        ''' The event's source: the name of its provider.
        ''' </summary>
        Public Function FormatEventSourceAsText(ByVal eventHandle As SafeEventHandle) As String
            Dim doc As New XmlDocument()
            ' With no resolver, loading the rendered XML does not fetch external DTDs or entities.
            doc.XmlResolver = Nothing
            doc.LoadXml(RenderEventToXml(eventHandle, RenderFlags.EvtRenderEventXml))
            ' The first Provider element's Name attribute is read. When the XML has no Provider
            ' element or no Name attribute, this line throws instead of returning Nothing.
            Return doc.GetElementsByTagName("Provider")(0).Attributes("Name").Value
        End Function

        ''' <summary>
        ''' The paths of the event log's channels.
        ''' </summary>
        Public Function GetChannels() As List(Of String)
            Dim channels As New List(Of String)
            ' Using closes the enumeration handle through EvtClose even when GetString throws
            ' partway through.
            Using channelEnum As New SafeEventHandle(OpenChannelEnum(IntPtr.Zero, 0))
                ' OpenChannelEnum returns zero on failure, which IsInvalid detects before any
                ' read.
                If channelEnum.IsInvalid Then Throw New Win32Exception(Marshal.GetLastWin32Error())
                Do
                    Dim channel As String = GetString(Function(size As Integer, buffer As IntPtr, ByRef used As Integer) _
                        NextChannelPath(channelEnum.Handle, size, buffer, used), 2)
                    ' GetString returns Nothing only when the size query reports
                    ' ERROR_NO_MORE_ITEMS, which marks the end of the channels.
                    If channel Is Nothing Then Exit Do
                    channels.Add(channel)
                Loop
            End Using
            Return channels
        End Function
    End Module
End Namespace
