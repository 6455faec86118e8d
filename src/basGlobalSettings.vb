''' <summary>
''' Holds the constants shared by the other modules: gAppName and gSectionName name where per-user
''' settings are kept, and the rest give the version type, trial length, help file name, menu name
''' and toolbar name.
''' </summary>
Friend Module basGlobalSettings
		''' ********************************************************************************************************************
		''' <summary>
		''' Trial version information
		''' </summary>
		''' ********************************************************************************************************************
		Public Const gVersionType As Integer = 0				 ' 0 = Trial, 1 = Purchase

		''' <summary>
		''' Every GetSetting and SaveSetting call shown passes gAppName and gSectionName together,
		''' so changing either one leaves settings already stored under the old pair unread.
		''' </summary>
		Public Const gAppName As String = "zenrono"
		Public Const gSectionName As String = "0x541932171"
		Public Const gVersionExtraDays As Integer = 5

'Version information
	   Public Const gCopyRight As String = "Copyright © 2012 Veldebex (South Pacific) Limited"
	   Public Const gOrderURL As String = "http://www.vendorapps.example/sr/et1/order.asp"
	   Public Const gDownloadURL As String = "http://www.vendorapps.example/sr/et1/download_process.asp"
	   Public Const gHomePage As String = "http://www.vendorapps.example/sr/et1/home.asp"
	   Public Const gstrUnAuthUCode As String = ""
	   Public Const gEmailAddress As String = "support@vendorapps.example"
	   Public Const gCompanyName As String = "Veldebex"
	   Public Const gTrialDays As Integer = 14
	   Public Const gSerialNumber As Integer = -978
	   Public Const gGenWord As String = "genwordplaceholder"	 'use only small case letters no spaces

	Public Const gHELPFILE As String = "EmailTags.chm"
	Public Const gMenuName As String = "&Tools"
	Public Const gstrBarName As String = "EmailTags for Outlook"

	Public Const gTestGenWord As String = "testgenwordplaceholder"	 'use onlys small case letters no spaces
End Module
