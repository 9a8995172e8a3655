' Declares the plain record form of the version table. VersionCode stands where IMTAVER has
' Version, and Clone returns this record type.
Option Explicit On
Option Strict On

Public Interface IMTAVERRecord

    ' Properties

    Property sKey() As String
    Property VersionCode() As String
    Property iMajorVer() As Short
    Property iMinorVer() As Short
    Property sProd() As String
    Property sUnused() As String


    Function Clone() As IMTAVERRecord
End Interface
