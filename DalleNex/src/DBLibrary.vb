''' <summary>
''' Login protocol and data version checks of the library.
''' </summary>
Public Class DBLibrary

#Region "Private Declarations"
    ''' <summary>
    ''' The flag is Shared, so there is one for the whole process. A Login by any caller sets it for
    ''' all, and a failed Login clears it for all.
    ''' </summary>
    Private Shared mbExLockState As Boolean
#End Region

#Region "Unlock State"
    Friend Shared Function IsUnlocked() As Boolean
        Return mbExLockState
    End Function

    Friend Shared Sub SetUnlocked(ByVal bState As Boolean)
        mbExLockState = bState
    End Sub
#End Region

#Region "static class - Login Protocol Operations"
    Public Shared Sub Unlock(ByVal Key As String)
        ' This passes the key to RecordBuffer only. It does not change the flag that IsUnlocked
        ' returns; only Login and SetUnlocked do.
        RecordBuffer.SetRegistryName(Key)
    End Sub

    ''' <summary>
    ''' Attempts Login and Verify whether data is corrupt, tampered or truely upgraded.
    ''' </summary>
    ''' <param name="sPath"></param>
    ''' <param name="User">User name provided whihc is not validated for spacing before</param>
    ''' <param name="Password">Password that is not validated for valid character.</param>
    ''' <returns>True if Login successful.</returns>
    ''' <remarks></remarks>
    Public Shared Function Login(ByVal sPath As String, ByVal User As String, ByVal Password As String) As Boolean
        Dim bFound As Boolean
        Dim oMTAUPF1 As New MTAUPF1()

        ' The integrity check runs before the user file is opened. Failure throws DataException
        ' rather than returning False.
        If Not VerifyDataIntegrity(sPath) Then
            Throw New DataException(StringLookup.GetString(1401996452))
        End If
        oMTAUPF1.Open(sPath)
        oMTAUPF1.SearchByUserName(User)

        bFound = oMTAUPF1.FindExact()
        If bFound And oMTAUPF1.GetLastError() = 0 Then
            ' Unlocking needs a valid password and either the rights value or the one named user.
            ' And evaluates every operand, so PasswordIsValid is always called.
            SetUnlocked(oMTAUPF1.PasswordIsValid(Password) And _
                        (oMTAUPF1.sSPVRights = StringLookup.GetString(1402011009) Or User = StringLookup.GetString(1401996656)))
        Else
            ' A missing user or a nonzero error code also clears the shared flag.
            SetUnlocked(False)
        End If

        oMTAUPF1.Close()

        Return IsUnlocked()

    End Function

    Private Shared Function VerifyDataIntegrity( _
           ByVal sPath As String) As Boolean

        Dim oMTACENT As MTACENT
        Dim oMTAUPF1 As MTAUPF1
        Dim oMTAVER As MTAVER = GetCurrentDataReleaseVersion(sPath)

        Dim sGuid As String = String.Empty
        If Not oMTAVER Is Nothing Then
            sGuid = oMTAVER.sGUID
        End If

        oMTACENT = New MTACENT
        oMTACENT.Open(sPath)

        oMTACENT.FindFirst()
        ' sGUID is read from the object after Close. The company record's GUID must equal the
        ' version record's GUID.
        oMTACENT.Close()

        'If the company system identifier is not equal to the version identifier.
        If oMTACENT.sGUID <> sGuid Then
            Return False
        End If

        oMTAUPF1 = New MTAUPF1
        oMTAUPF1.Open(sPath)
        oMTAUPF1.SearchByUserName(StringLookup.GetString(1401996558))
        ' A missing user record passes the check. Only a found record whose sAccess differs from
        ' the GUID fails it.
        If oMTAUPF1.FindExact() AndAlso oMTAUPF1.sAccess <> sGuid Then
            oMTAUPF1.Close()
            Return False
        End If
        oMTAUPF1.Close()

        Return True

    End Function

    Private Shared Function GetCurrentDataReleaseVersion(ByVal sPath As String) As MTAVER
        ' Each call opens the version file, reads the first record and closes it again; the
        ' returned object keeps the values read.
        Dim oMTAVER As New MTAVER
        oMTAVER.Open(sPath)
        oMTAVER.FindFirst()
        oMTAVER.Close()
        Return oMTAVER
    End Function

    ''' <summary>
    ''' Returns the Version of the Library
    ''' </summary>
    Public Shared ReadOnly Property LibraryVersion() As String
        Get
            Return StringLookup.GetString(1401996548)
        End Get
    End Property

    Public Shared Function LibraryVersionMatchesData( _
        ByVal sPath As String) As Boolean

        Dim oMTAVER As MTAVER = GetCurrentDataReleaseVersion(sPath)

        LibraryVersionMatchesData = (oMTAVER.Version = StringLookup.GetString(1401996548))

    End Function

    Public Shared Function DataVersion( _
        ByVal sPath As String) As String

        Dim oMTAVER As MTAVER = GetCurrentDataReleaseVersion(sPath)
        Return oMTAVER.Version

    End Function

    ''' <summary>
    ''' Detect whether or not current version of library can read current version of the data.
    ''' </summary>
    ''' <returns>Returns true if current library can read the data of the supported versions.</returns>
    Public Shared Function LibraryCanReadData( _
        ByVal sPath As String) As Boolean
        Dim sVerNum As String = DataVersion(sPath)

        ' This is an exact string match against four accepted versions: the library's own and
        ' three others. Any other value returns False; versions are not ordered or compared by
        ' magnitude.
        LibraryCanReadData = sVerNum = StringLookup.GetString(1401996548) Or _
                             sVerNum = StringLookup.GetString(1401996561) Or _
                             sVerNum = StringLookup.GetString(1401996590) Or _
                             sVerNum = StringLookup.GetString(1401996603)

    End Function

#End Region

End Class
