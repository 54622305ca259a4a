Imports System.Runtime.InteropServices

''' <summary>
''' Browses the Windows network for the folder tree in Form4: the workgroup's computers and their
''' shares.
''' </summary>
Module Module4
    ''' <summary>
    ''' The A-suffixed entry points take ANSI strings, which is how NETRESOURCE, declared without a
    ''' CharSet, marshals its four string fields.
    ''' </summary>
    Private Declare Function WNetOpenEnum Lib "mpr.dll" Alias "WNetOpenEnumA" (ByVal dwScope As Integer, ByVal dwType As Integer, ByVal dwUsage As Integer, ByRef lpNetResource As NETRESOURCE, ByRef lphEnum As IntPtr) As Integer
    Private Declare Function WNetEnumResource Lib "mpr.dll" Alias "WNetEnumResourceA" (ByVal hEnum As IntPtr, ByRef lpcCount As Integer, ByVal lpBuffer As IntPtr, ByRef lpBufferSize As Integer) As Integer
    Private Declare Function WNetCloseEnum Lib "mpr.dll" Alias "WNetCloseEnum" (ByVal hEnum As IntPtr) As Integer
    ''' <summary>
    ''' NetWkstaGetInfo has only a Unicode form, so WKSTA_INFO_100 is declared with CharSet.Unicode.
    ''' </summary>
    Private Declare Function NetWkstaGetInfo Lib "netapi32.dll" Alias "NetWkstaGetInfo" (ByVal servername As IntPtr, ByVal level As Integer, ByRef bufptr As IntPtr) As Integer
    Private Declare Function NetApiBufferFree Lib "netapi32.dll" Alias "NetApiBufferFree" (ByVal Buffer As IntPtr) As Integer

    ''' <summary>
    ''' Values as in the Windows network headers.
    ''' </summary>
    Private Const RESOURCE_GLOBALNET As Integer = 2
    Private Const RESOURCETYPE_DISK As Integer = 1
    Private Const RESOURCEUSAGE_CONTAINER As Integer = 2
    Private Const RESOURCEDISPLAYTYPE_DOMAIN As Integer = 1
    Private Const RESOURCEDISPLAYTYPE_SERVER As Integer = 2

    ''' <summary>
    ''' Field order and types follow the native NETRESOURCE: four integers, then four string
    ''' pointers. Marshal.SizeOf of it is the stride used to step through the enumeration buffer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure NETRESOURCE
        Public dwScope As Integer
        Public dwType As Integer
        Public dwDisplayType As Integer
        Public dwUsage As Integer
        Public lpLocalName As String
        Public lpRemoteName As String
        Public lpComment As String
        Public lpProvider As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Private Structure WKSTA_INFO_100
        Public wki100_platform_id As Integer
        Public wki100_computername As String
        Public wki100_langroup As String
        Public wki100_ver_major As Integer
        Public wki100_ver_minor As Integer
    End Structure

    ''' <summary>
    ''' This computer's workgroup (or domain) name, Nothing when it can't be read.
    ''' </summary>
    Public Function WrkGroupGetName() As String
        Dim Buff As IntPtr
        Dim Ret As String = Nothing

        ' Level 100 selects WKSTA_INFO_100 and 0 is success. The API allocates the buffer, and
        ' PtrToStructure copies its strings into managed strings before NetApiBufferFree releases
        ' it.
        If NetWkstaGetInfo(IntPtr.Zero, 100, Buff) = 0 Then
            Ret = CType(Marshal.PtrToStructure(Buff, GetType(WKSTA_INFO_100)), WKSTA_INFO_100).wki100_langroup
            NetApiBufferFree(Buff)
        End If
        Return Ret
    End Function

    ''' <summary>
    ''' Adds one child under Send_ParentNode per resource under Send_ParentName: at level 1 the
    ''' computers of the workgroup (Name "\\PC", Text "PC"), at level 2 the shares of the computer
    ''' "\\PC" (Name "\\PC\share", Text "share"), each with the given image index.
    ''' </summary>
    Public Sub LENNET_PCNAME(ByVal Send_Provider As String, ByVal Send_ParentName As String, ByVal Send_Level As Integer, ByVal Send_ImageIndex As Integer, ByVal Send_ParentNode As TreeNode)
        Dim nr As New NETRESOURCE
        Dim Item As NETRESOURCE
        Dim hEnum As IntPtr
        Dim Count As Integer
        Dim BuffSize As Integer
        ' One 16,384-byte buffer serves every WNetEnumResource call and is freed in Finally even
        ' when a call throws.
        Dim Buff As IntPtr = Marshal.AllocHGlobal(16384)
        Dim i As Integer

        nr.dwUsage = RESOURCEUSAGE_CONTAINER
        If Send_Level = 1 Then
            nr.dwDisplayType = RESOURCEDISPLAYTYPE_DOMAIN
        Else
            nr.dwDisplayType = RESOURCEDISPLAYTYPE_SERVER
        End If
        nr.lpRemoteName = Send_ParentName
        nr.lpProvider = Send_Provider

        Try
            ' Usage 0 asks for all resources under the container that nr names.
            If WNetOpenEnum(RESOURCE_GLOBALNET, RESOURCETYPE_DISK, 0, nr, hEnum) = 0 Then
                Do
                    ' Count -1 asks for as many entries as fit, and BuffSize is reset because the
                    ' call can change it.
                    Count = -1
                    BuffSize = 16384
                    ' Anything but NO_ERROR, ERROR_NO_MORE_ITEMS included, ends the listing.
                    If WNetEnumResource(hEnum, Count, Buff, BuffSize) <> 0 Then Exit Do
                    For i = 0 To Count - 1
                        ' Entry i starts i record sizes into the buffer: in a 64-bit process the
                        ' record is 4×4 + 4×8 = 48 bytes, so entry 2 is at offset 96.
                        Item = CType(Marshal.PtrToStructure(New IntPtr(Buff.ToInt64() + i * Marshal.SizeOf(nr)), GetType(NETRESOURCE)), NETRESOURCE)
                        ' The key is the full remote name and the text is what follows the last
                        ' backslash: \\PC\share gives share, and \\PC, whose last backslash is its
                        ' second character, gives PC.
                        Send_ParentNode.Nodes.Add(Item.lpRemoteName, Mid(Item.lpRemoteName, InStrRev(Item.lpRemoteName, "\") + 1), Send_ImageIndex, Send_ImageIndex)
                    Next
                Loop
                ' Closed only when the open succeeded, since only then does hEnum hold a handle.
                WNetCloseEnum(hEnum)
            End If
        Finally
            Marshal.FreeHGlobal(Buff)
        End Try
    End Sub

End Module
