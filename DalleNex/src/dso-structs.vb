' Declares byte-packed value types for fixed binary layouts. Pack:=1 removes alignment padding, so
' each field starts directly after the one before it. Two 16-byte headers and a 16-byte field
' block are composed into a pair structure and a forty-slot block structure.
Imports System.Runtime.InteropServices

<StructLayout(LayoutKind.Sequential, Pack:=1)>
Friend Structure PackedCharRecord
    Public LeadShortA As Short
    Public LeadShortB As Short
    Public LeadCharA As Char
    Public MidShortA As Short
    Public MidShortB As Short
    Public MidCharA As Char
    Public TailShortA As Short
    Public TailShortB As Short
    Public TailCharA As Char
End Structure

<StructLayout(LayoutKind.Sequential, Pack:=1)>
Friend Structure PackedFieldBlock
    Public HeadShortA As Short
    Public HeadShortB As Short
    Public HeadShortC As Short
    Public CountWord As Integer
    Public FlagByteA As Byte
    Public FlagByteB As Byte
    Public CodeWord As UShort
    Public FlagByteC As Byte
    Public FlagByteD As Byte
End Structure

<StructLayout(LayoutKind.Sequential, Pack:=1)>
Friend Structure PackedHeaderA
    Public LeadShortA As Short
    Public LeadShortB As Short
    Public LeadByteA As Byte
    Public LeadByteB As Byte
    Public CountWord As UInteger
    Public MidShort As Short
    Public FlagByteA As Byte
    Public FlagByteB As Byte
    Public TailShort As Short
End Structure

<StructLayout(LayoutKind.Sequential, Pack:=1)>
Friend Structure PackedHeaderB
    Public LeadShortA As Short
    Public LeadShortB As Short
    Public LeadByteA As Byte
    Public LeadByteB As Byte
    Public CountWord As UInteger
    Public MidShort As Short
    Public FlagByteA As Byte
    Public FlagByteB As Byte
    Public TailShort As Short
End Structure

''' <summary>
''' Size:=96 fixes the structure at 96 bytes. Header fills bytes 0 to 15, Body fills 16 to 31, and
''' the remaining 64 bytes follow as padding.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1, Size:=96)>
Friend Structure PackedRecordPair
    Public Header As PackedHeaderA
    Public Body As PackedFieldBlock
End Structure

''' <summary>
''' The header is followed by forty 16-byte field blocks, each starting 16 bytes after the one
''' before. Slot01 starts at offset 16 and Slot40 at 16 + 39 × 16 = 640.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1, Size:=96)>
Friend Structure PackedRecordBlock
    Public HeaderBlock As PackedHeaderB
    Public Slot01 As PackedFieldBlock
    Public Slot02 As PackedFieldBlock
    Public Slot03 As PackedFieldBlock
    Public Slot04 As PackedFieldBlock
    Public Slot05 As PackedFieldBlock
    Public Slot06 As PackedFieldBlock
    Public Slot07 As PackedFieldBlock
    Public Slot08 As PackedFieldBlock
    Public Slot09 As PackedFieldBlock
    Public Slot10 As PackedFieldBlock
    Public Slot11 As PackedFieldBlock
    Public Slot12 As PackedFieldBlock
    Public Slot13 As PackedFieldBlock
    Public Slot14 As PackedFieldBlock
    Public Slot15 As PackedFieldBlock
    Public Slot16 As PackedFieldBlock
    Public Slot17 As PackedFieldBlock
    Public Slot18 As PackedFieldBlock
    Public Slot19 As PackedFieldBlock
    Public Slot20 As PackedFieldBlock
    Public Slot21 As PackedFieldBlock
    Public Slot22 As PackedFieldBlock
    Public Slot23 As PackedFieldBlock
    Public Slot24 As PackedFieldBlock
    Public Slot25 As PackedFieldBlock
    Public Slot26 As PackedFieldBlock
    Public Slot27 As PackedFieldBlock
    Public Slot28 As PackedFieldBlock
    Public Slot29 As PackedFieldBlock
    Public Slot30 As PackedFieldBlock
    Public Slot31 As PackedFieldBlock
    Public Slot32 As PackedFieldBlock
    Public Slot33 As PackedFieldBlock
    Public Slot34 As PackedFieldBlock
    Public Slot35 As PackedFieldBlock
    Public Slot36 As PackedFieldBlock
    Public Slot37 As PackedFieldBlock
    Public Slot38 As PackedFieldBlock
    Public Slot39 As PackedFieldBlock
    Public Slot40 As PackedFieldBlock
End Structure
