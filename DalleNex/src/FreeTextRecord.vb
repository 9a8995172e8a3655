' =================================================================================================
'     This Record Class is used to hold a record extracted from file MTAFFT. Each property is
'     tied to an indiviual field within that file.
' =================================================================================================
Friend NotInheritable Class FreeTextRecord
  Inherits RecordBase
  Implements IMTAFFTRecord


  Public Sub New()
    ' The buffer is 609 bytes. The three fields cover 19 + 40 + 500 = 559 bytes, so the last 50
    ' bytes have no property.
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119880), 609)
  End Sub


  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Code .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 19 characters of data.
  Public Property sCode() As String Implements IMTAFFTRecord.sCode
    Get
      ' Bytes 0 to 18. FreeTextTable's only key is these same 19 characters.
      Return _recordBuffer2.ReadStringRaw(0, 19)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 0, 19)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Description .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 40 characters of data.
  Public Property sDesc() As String Implements IMTAFFTRecord.sDesc
    Get
      Return _recordBuffer2.ReadStringRaw(19, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 19, 40)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Extended Text .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 500 characters of data.
  Public Property sText() As String Implements IMTAFFTRecord.sText
    Get
      ' Bytes 59 to 558.
      Return _recordBuffer2.ReadStringRaw(59, 500)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 59, 500)
    End Set
  End Property


  ' -------------------------------------------------------------------------------
  ' <Property> This routine creates an identical copy of this object
  Public Function Clone() As IMTAFFTRecord Implements IMTAFFTRecord.Clone
    Dim myClone As FreeTextRecord

    ' The clone's constructor allocates its own 609-byte buffer, and CopyFrom then fills it from
    ' this one.
    myClone = New FreeTextRecord
    myClone._recordBuffer2.CopyFrom(_recordBuffer2)

    Return myClone
  End Function

  Public Function GetSize() As Integer

    Return _recordBuffer2.ComputeChecksum()
  End Function
End Class
