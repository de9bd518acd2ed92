''' <summary>
''' Exposes each stored option as a string property that reads or writes a key in the "settings"
''' section through GetSaveSetting, so nothing is cached and every get reads storage again. Reads
''' pass AppNameSetting but writes do not. The two path properties fall back to a registry search in
''' modRegistry when nothing is stored. passwordTresor is kept in storage as Base64 ciphertext from
''' RijndaelSimple, using the shared crypt_ parameters.
''' </summary>
Public Class MySettings

	Public Property pathBanking4W() As String
		Get
			Dim result As String = GetSaveSetting.MyGetSetting(AppNameSetting, "settings", "pathBanking4W", "")
			' An empty stored value means none was saved. The path found in the registry is
			' returned but not written back, so the search repeats on each read until a value is
			' set.
			If String.IsNullOrEmpty(result) Then
				result = modRegistry.FindBankingExePath()
			End If
			Return result
		End Get
		Set(value As String)
			GetSaveSetting.MySaveSetting("settings", "pathBanking4W", value)
		End Set
	End Property

	Public Property welcome() As String
		Get
			Return GetSaveSetting.MyGetSetting(AppNameSetting, "settings", "welcome", "")
		End Get
		Set(value As String)
			GetSaveSetting.MySaveSetting("settings", "welcome", value)
		End Set
	End Property

	Public Property bankingSoftware() As String
		Get
			' Unlike the other keys, a missing value defaults to "starmoney" rather than to empty.
			Return GetSaveSetting.MyGetSetting(AppNameSetting, "settings", "bankingSoftware", "starmoney")
		End Get
		Set(value As String)
			GetSaveSetting.MySaveSetting("settings", "bankingSoftware", value)
		End Set
	End Property

	Public Property pathBanking4WTresor() As String
		Get
			Dim result As String = GetSaveSetting.MyGetSetting(AppNameSetting, "settings", "pathBanking4WTresor", "")
			If String.IsNullOrEmpty(result) Then
				result = modRegistry.FindBankingTresorPath()
			End If
			Return result
		End Get
		Set(value As String)
			GetSaveSetting.MySaveSetting("settings", "pathBanking4WTresor", value)
		End Set
	End Property


	Public Property tokenTresor() As String
		Get
			Return GetSaveSetting.MyGetSetting(AppNameSetting, "settings", "tokenTresor", "")
		End Get
		Set(value As String)
			GetSaveSetting.MySaveSetting("settings", "tokenTresor", value)
		End Set
	End Property

	Public Property passwordTresor() As String
		Get
			Dim encodedValue As String

			encodedValue = GetSaveSetting.MyGetSetting(AppNameSetting, "settings", "passwordTresor", "")
			' An empty stored value skips decryption and comes back as an empty string.
			If encodedValue.Length > 0 Then
				encodedValue = crypto.RijndaelSimple.Decrypt(encodedValue, passCrypt, crypt_saltValue, crypt_hashAlgorithm, crypt_passwordIterations, crypt_initVector, crypt_keySize)
			End If
			Return encodedValue
		End Get
		Set(value As String)
			Dim encodedValue As String
			encodedValue = value
			' Uses the same parameters as the getter so the stored text can be decrypted; an empty
			' password is stored as empty.
			If encodedValue.Length > 0 Then
				encodedValue = crypto.RijndaelSimple.Encrypt(encodedValue, passCrypt, crypt_saltValue, crypt_hashAlgorithm, crypt_passwordIterations, crypt_initVector, crypt_keySize)
			End If
			GetSaveSetting.MySaveSetting("settings", "passwordTresor", encodedValue)
		End Set
	End Property

	Public Property lastAcct() As String
		Get
			Return GetSaveSetting.MyGetSetting(AppNameSetting, "settings", "lastAcct", "")
		End Get
		Set(value As String)
			GetSaveSetting.MySaveSetting("settings", "lastAcct", value)
		End Set
	End Property

	Public Property garvetraLiveAcct() As String
		Get
			Return GetSaveSetting.MyGetSetting(AppNameSetting, "settings", "garvetraLiveAcct", "")
		End Get
		Set(value As String)
			GetSaveSetting.MySaveSetting("settings", "garvetraLiveAcct", value)
		End Set
	End Property

End Class
