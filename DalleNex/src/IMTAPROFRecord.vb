Option Strict On

''' <summary>
''' Field-only view of a form position row, with just Clone. lLngParm and sStrParm are indexed by a
''' plain Integer whose valid range is not stated here.
''' </summary>
Public Interface IMTAPROFRecord

    '***
    '*     Interface:        IMTAPROFRecord
    '*     FileName:         MTAPROF
    '*     Description:      Table Of User Form Positions
    '***

    '*** User Code
    Property sUser() As String

    '*** Program No
    Property sProg() As String

    '*** Top Of Window
    Property iTop() As Integer

    '*** Left Of Window
    Property iLeft() As Integer

    '*** Window Width
    Property iWidth() As Short

    '*** Window Height
    Property iHeight() As Short

    '*** Window State
    Property iWindowState() As Short

    '*** Stored Parameters Set
    Property sParmset() As String

    '*** Unused
    Property sUnused() As String

    '*** Last Access Parameter
    Property lLngParm(ByVal x As Integer) As Integer

    '*** Last Access Parameter
    Property sStrParm(ByVal x As Integer) As String

    '** End of Fields. **

    Function Clone() As IMTAPROFRecord

End Interface
