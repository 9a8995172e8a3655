' Declares the entry point into the Btrieve client DLL, so that the rest of the program can issue
' Btrieve operations. Each BTRCALLID overload binds to the same native export and differs only in
' how the data and key buffers are marshaled. Every call passes a 128-byte position block and a
' 16-byte client id, updates dataLength in place, and returns a Short status code.
Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices

#Region " Windows API 'helper' Functions"

'
' The functions declared in this class are the connection
' to the Btrieve DLL
'
Friend NotInheritable Class BtrieveNative

    ''' <summary>
    ''' In this overload both data and key are raw pointers, so the caller owns that unmanaged
    ''' memory and must keep it valid and large enough for dataLength and keyLength until the call
    ''' returns.
    ''' </summary>
    <DllImport("w3btrv7.dll", EntryPoint:="BTRCALLID", CharSet:=CharSet.Ansi)> _
    Public Shared Function BTRCALLID(ByVal operation As UShort, <MarshalAs(UnmanagedType.LPArray, SizeConst:=128)> ByVal positionBlock As Byte(), ByVal dataBuffer As IntPtr, ByRef dataLength As UInteger, ByVal keyBuffer As IntPtr, ByVal keyLength As Byte, ByVal keyNumber As Short, <MarshalAs(UnmanagedType.LPArray, SizeConst:=16)> ByVal clientId As Byte()) As Short
    End Function

    ''' <summary>
    ''' Same call, but the key is a managed byte array that is marshaled for each call, while the
    ''' data still goes through a caller-owned pointer.
    ''' </summary>
    <DllImport("w3btrv7.dll", EntryPoint:="BTRCALLID", CharSet:=CharSet.Ansi)> _
    Public Shared Function BTRCALLID(ByVal operation As UShort, <MarshalAs(UnmanagedType.LPArray, SizeConst:=128)> ByVal positionBlock As Byte(), ByVal dataBuffer As IntPtr, ByRef dataLength As UInteger, ByVal keyBuffer As Byte(), ByVal keyLength As Byte, ByVal keyNumber As Short, <MarshalAs(UnmanagedType.LPArray, SizeConst:=16)> ByVal clientId As Byte()) As Short
    End Function

    ''' <summary>
    ''' This overload and the next two pass a structure ByRef, so it is marshaled in and copied back
    ''' after the call, and the DLL reads or fills the record straight into that typed layout.
    ''' </summary>
    <DllImport("w3btrv7.dll", EntryPoint:="BTRCALLID", CharSet:=CharSet.Ansi)> _
    Public Shared Function BTRCALLID(ByVal operation As UShort, <MarshalAs(UnmanagedType.LPArray, SizeConst:=128)> ByVal positionBlock As Byte(), ByRef dataBuffer As PackedCharRecord, ByRef dataLength As UInteger, ByVal keyBuffer As Byte(), ByVal keyLength As Byte, ByVal keyNumber As Short, <MarshalAs(UnmanagedType.LPArray, SizeConst:=16)> ByVal clientId As Byte()) As Short
    End Function

    <DllImport("w3btrv7.dll", EntryPoint:="BTRCALLID", CharSet:=CharSet.Ansi)> _
    Public Shared Function BTRCALLID(ByVal operation As UShort, <MarshalAs(UnmanagedType.LPArray, SizeConst:=128)> ByVal positionBlock As Byte(), ByRef dataBuffer As PackedRecordPair, ByRef dataLength As UInteger, ByVal keyBuffer As Byte(), ByVal keyLength As Byte, ByVal keyNumber As Short, <MarshalAs(UnmanagedType.LPArray, SizeConst:=16)> ByVal clientId As Byte()) As Short
    End Function

    <DllImport("w3btrv7.dll", EntryPoint:="BTRCALLID", CharSet:=CharSet.Ansi)> _
    Public Shared Function BTRCALLID(ByVal operation As UShort, <MarshalAs(UnmanagedType.LPArray, SizeConst:=128)> ByVal positionBlock As Byte(), ByRef dataBuffer As PackedRecordBlock, ByRef dataLength As UInteger, ByVal keyBuffer As Byte(), ByVal keyLength As Byte, ByVal keyNumber As Short, <MarshalAs(UnmanagedType.LPArray, SizeConst:=16)> ByVal clientId As Byte()) As Short
    End Function

End Class

#End Region
