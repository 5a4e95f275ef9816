Module MDL_APIDEC

    ''' <summary>
    ''' Value must hold six bytes before AllocateAndInitializeSid reads it.
    ''' </summary>
    Public Structure SID_IDENTIFIER_AUTHORITY
        <VBFixedArray(6)> Public Value() As Byte
        Public Sub Initialize()
            ReDim Value(6)
        End Sub
    End Structure
    Public Const GMEM_MOVEABLE As Short = &H2
    Public Const LMEM_FIXED As Short = &H0
    Public Const LMEM_ZEROINIT As Short = &H40
    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Public Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Public Declare Function LookupAccountName Lib "advapi32.dll" Alias "LookupAccountNameA" (ByRef lpSystemName As String, ByVal lpAccountName As String, ByRef Sid As Object, ByRef cbSid As Integer, ByVal ReferencedDomainName As String, ByRef cbReferencedDomainName As Integer, ByRef peUse As Integer) As Integer
    Public Const SD_SIZE As Decimal = 65536 + 20
    Public Const LPTR As Integer = (&H40)
    Public Const GENERIC_READ As Integer = &H80000000
    Public Const GENERIC_ALL As Integer = &H10000000
    Public Const GENERIC_EXECUTE As Integer = &H20000000
    Public Const GENERIC_WRITE As Integer = &H40000000
    Public Const DACL_SECURITY_INFORMATION As Short = &H4
    Public Const SECURITY_DESCRIPTOR_REVISION As Short = (1)
    Public Const SECURITY_DESCRIPTOR_MIN_LENGTH As Short = (20)
    Public Structure SECURITY_DESCRIPTOR
        Dim Revision As Byte
        Dim Sbz1 As Byte
        Dim Control As Integer
        Dim Owner As Integer
        Dim Group As Integer
        Dim sACL As ACL
        Dim Dacl As ACL
    End Structure
    Public Const ACL_REVISION2 As Short = (2)
    Public Const ACL_REVISION As Short = (2)
    Public Const MAXDWORD As Short = (-1)
    Public Structure ACE_HEADER
        Dim AceType As Byte
        Dim AceFlags As Byte
        Dim AceSize As Short
    End Structure
    Public Structure ACCESS_ALLOWED_ACE
        Dim Header As ACE_HEADER
        Dim Mask As Integer
        Dim SidStart As Integer
    End Structure
    Public Const SidTypeUser As Short = 1
    Public Const AclSizeInformation As Short = 2
    Public Structure ACL
        Dim AclRevision As Byte
        Dim Sbz1 As Byte
        Dim AclSize As Short
        Dim AceCount As Short
        Dim Sbz2 As Short
    End Structure
    Public Structure ACL_SIZE_INFORMATION
        Dim AceCount As Integer
        Dim AclBytesInUse As Integer
        Dim AclBytesFree As Integer
    End Structure
    Public Enum tsIndApp
        tsBothApp = 0
        tsEnterp = 1
        tsSprint = 2
    End Enum
    Public Structure Modulo
        Dim Chiave As String
        Dim Label As String
        Dim Cartella1 As String
        Dim Cartella2 As String
        Dim IndApp As tsIndApp
    End Structure
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const ERROR_INSUFFICIENT_BUFFER As Short = 122 '  dderror
    Public Const ERROR_SUCCESS As Short = 0
    Public Const SECURITY_WORLD_RID As Short = (&H0)
    Public Declare Function GetFileSecurityN Lib "advapi32.dll" Alias "GetFileSecurityA" (ByVal lpFileName As String, ByVal RequestedInformation As Integer, ByVal pSecurityDescriptor As Integer, ByVal nLength As Integer, ByRef lpnLengthNeeded As Integer) As Integer
    Public Declare Function GetFileSecurity Lib "advapi32.dll" Alias "GetFileSecurityA" (ByVal lpFileName As String, ByVal RequestedInformation As Integer, ByRef pSecurityDescriptor As Byte, ByVal nLength As Integer, ByRef lpnLengthNeeded As Integer) As Integer
    Public Declare Function GetAclInformation Lib "advapi32.dll" (ByVal pAcl As Integer, ByRef pAclInformation As Object, ByVal nAclInformationLength As Integer, ByVal dwAclInformationClass As Integer) As Integer
    Public Declare Function GetLengthSid Lib "advapi32.dll" (ByRef pSid As Object) As Integer
    Public Declare Function InitializeSecurityDescriptor Lib "advapi32.dll" (ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR, ByVal dwRevision As Integer) As Integer
    Public Declare Function GetSecurityDescriptorDacl Lib "advapi32.dll" (ByRef pSecurityDescriptor As Byte, ByRef lpbDaclPresent As Integer, ByRef pDacl As Integer, ByRef lpbDaclDefaulted As Integer) As Integer
    Public Declare Function InitializeAcl Lib "advapi32.dll" (ByRef pAcl As Byte, ByVal nAclLength As Integer, ByVal dwAclRevision As Integer) As Integer
    Public Declare Function GetAce Lib "advapi32.dll" (ByVal pAcl As Integer, ByVal dwAceIndex As Integer, ByRef pace As Object) As Integer
    Public Declare Function AddAce Lib "advapi32.dll" (ByVal pAcl As Integer, ByVal dwAceRevision As Integer, ByVal dwStartingAceIndex As Integer, ByVal pAceList As Integer, ByVal nAceListLength As Integer) As Integer
    Public Declare Function AddAccessAllowedAce Lib "advapi32.dll" (ByRef pAcl As Byte, ByVal dwAceRevision As Integer, ByVal AccessMask As Integer, ByRef pSid As Object) As Integer
    Public Declare Function SetSecurityDescriptorDacl Lib "advapi32.dll" (ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR, ByVal bDaclPresent As Integer, ByRef pDacl As Byte, ByVal bDaclDefaulted As Integer) As Integer
    Public Declare Function SetFileSecurity Lib "advapi32.dll" Alias "SetFileSecurityA" (ByVal lpFileName As String, ByVal SecurityInformation As Integer, ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR) As Integer
    Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvDest As Object, ByVal hpvSource As Integer, ByVal cbCopy As Integer)
    Public Declare Function RegGetKeySecurity Lib "advapi32.dll" (ByVal hKey As Integer, ByVal SecurityInformation As Integer, ByRef pSecurityDescriptor As Object, ByRef lpcbSecurityDescriptor As Integer) As Integer
    Public Declare Function RegSetKeySecurity Lib "advapi32.dll" (ByVal hKey As Integer, ByVal SecurityInformation As Integer, ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR) As Integer
    Public Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Public Declare Function ConvertSidToStringSid Lib "advapi32.dll" Alias "ConvertSidToStringSidA" (ByRef Sid As Object, ByRef SidString As String) As Integer
    Public Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" (ByVal hKey As Integer, ByVal lpValueName As String) As Integer
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    Public Declare Function AllocateAndInitializeSid Lib "advapi32.dll" (ByRef pIdentifierAuthority As SID_IDENTIFIER_AUTHORITY, ByVal nSubAuthorityCount As Byte, ByVal nSubAuthority0 As Integer, ByVal nSubAuthority1 As Integer, ByVal nSubAuthority2 As Integer, ByVal nSubAuthority3 As Integer, ByVal nSubAuthority4 As Integer, ByVal nSubAuthority5 As Integer, ByVal nSubAuthority6 As Integer, ByVal nSubAuthority7 As Integer, ByRef lpPSid As Integer) As Integer

		''' <summary>
		''' Opens the licence key and tries to set its DACL to a single ACE granting GENERIC_ALL to
		''' the world SID. Each step must succeed before the next one runs.
		''' </summary>
		Sub UpdateLicenseKeyPermissions()
			' Only runtime exceptions reach errrec and show a message. A failing API call returns
			' a status and leaves through Exit Sub without telling the user.
			On Error GoTo errrec
			
			Dim pSid As Integer
			Dim sd As SECURITY_DESCRIPTOR
			Dim lpbDaclPresent As Integer
			Dim pDacl As Integer
			Dim lpbDaclDefaulted As Integer
			Dim aclSizeInfo As ACL_SIZE_INFORMATION
			Dim retval As Integer
			Dim pAceSid() As Byte
			Dim newAclSize As Integer
			Dim pNewAcl() As Byte
			Dim ace As ACCESS_ALLOWED_ACE
			Dim nAccessAllowedAceLth As Integer
			Dim pAce As Integer
			Dim sdSize As Integer
			Dim pKeySD() As Byte

			' The identifier authority is six bytes, most significant first, so only the last byte
			' carries its value. Together with SECURITY_WORLD_RID it forms the world (Everyone)
			' SID, S-1-1-0.
			Dim PSID_IDENTIFIER_AUTHORITY As SID_IDENTIFIER_AUTHORITY
			PSID_IDENTIFIER_AUTHORITY.Value(0) = 0
			PSID_IDENTIFIER_AUTHORITY.Value(1) = 0
			PSID_IDENTIFIER_AUTHORITY.Value(2) = 0
			PSID_IDENTIFIER_AUTHORITY.Value(3) = 0
			PSID_IDENTIFIER_AUTHORITY.Value(4) = 0
			PSID_IDENTIFIER_AUTHORITY.Value(5) = 1


			retval = AllocateAndInitializeSid(PSID_IDENTIFIER_AUTHORITY, 1, SECURITY_WORLD_RID, 0, 0, 0, 0, 0, 0, 0, pSid)
			
			Const Scope As Integer = &H80000000
			Dim KeyName As String = "Licenses\80E80EF0-DBBE-11D0-BCE2-00A0C90DCA10"
			Dim result As Integer
			Dim phkResult As Integer

			' Scope holds the same value as HKEY_CLASSES_ROOT, so KeyName is resolved under that
			' root.
			retval = RegOpenKey(Scope, KeyName, phkResult)
			If retval <> ERROR_SUCCESS Then
				Exit Sub
			End If

			sdSize = 0
			' sdSize 0 makes this a probe. ReDim(0) yields a one-byte array, so pKeySD(0) is a
			' valid address while the call reports the size it needs.
			ReDim pKeySD(sdSize)
			result = RegGetKeySecurity(Scope, DACL_SECURITY_INFORMATION, pKeySD(0), sdSize)
			
			' On ERROR_INSUFFICIENT_BUFFER, sdSize holds the required length. ReDim(n) allocates
			' n+1 bytes, which is enough for the second call.
			If result = ERROR_INSUFFICIENT_BUFFER Then
				ReDim pKeySD(sdSize)
				result = RegGetKeySecurity(Scope, DACL_SECURITY_INFORMATION, pKeySD(0), sdSize)
			End If
			If result <> ERROR_SUCCESS Then
				Exit Sub
			End If
			
			retval = InitializeSecurityDescriptor(sd, SECURITY_DESCRIPTOR_REVISION)
			If retval = 0 Then
				Exit Sub
			End If

			retval = GetSecurityDescriptorDacl(pKeySD(0), lpbDaclPresent, pDacl, lpbDaclDefaulted)
			If retval = 0 Then
				Exit Sub
			End If
			' A key with no DACL already grants all access to everyone, so there is nothing to
			' change.
			If lpbDaclPresent = 0 Then
				Exit Sub
			End If


			retval = GetAclInformation(pDacl, aclSizeInfo, Len(aclSizeInfo), AclSizeInformation)
			If retval = 0 Then
				Exit Sub
			End If


			' Room for one new ACE on top of the bytes the current DACL uses. Len(ace) is 12
			' (4-byte header, 4-byte mask, 4-byte SidStart), and the SID overlays SidStart, so 4
			' is taken back. For example, 8 bytes in use plus 12 plus a 12-byte one-sub-authority
			' SID, minus 4, gives 28.
			newAclSize = aclSizeInfo.AclBytesInUse + Len(ace) + GetLengthSid(pSid) - 4
			ReDim pNewAcl(newAclSize)
			' newAclSize is the length stated to InitializeAcl. The array holds one byte more, so
			' the ACL fits inside it.
			retval = InitializeAcl(pNewAcl(0), newAclSize, ACL_REVISION)
			If retval = 0 Then
				Exit Sub
			End If

			' The SID is copied into a managed byte buffer, so AddAccessAllowedAce receives the
			' SID bytes themselves rather than the pointer value.
			ReDim pAceSid(GetLengthSid(pSid))
			CopyMemory(pAceSid(0), pSid, GetLengthSid(pSid))
			retval = AddAccessAllowedAce(pNewAcl(0), ACL_REVISION, GENERIC_ALL, pAceSid(0))
			If retval = 0 Then
				Exit Sub
			End If

			' bDaclPresent = 1 makes pNewAcl the whole DACL of sd. RegSetKeySecurity then replaces
			' the key's DACL with it, not merges into it.
			retval = SetSecurityDescriptorDacl(sd, 1, pNewAcl(0), 0)
			If retval = 0 Then
				Exit Sub
			End If

			retval = RegSetKeySecurity(phkResult, DACL_SECURITY_INFORMATION, sd)
			RegCloseKey(phkResult)
			Exit Sub
errrec:
	MsgBox("Errore: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
		End Sub

End Module
