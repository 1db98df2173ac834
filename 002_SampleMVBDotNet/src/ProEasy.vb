' Binds the native ProEasy.DLL through Declare statements and adds thin managed wrappers wherever
' a native argument is a byte buffer or a Variant pointer. Numeric reads and writes go straight to
' the DLL with arrays the caller allocates. String calls go through MarshalStringOut or a
' fixed-size byte buffer decoded with the default encoding. Variant calls create a MarshalVariant,
' hand its native pointer to the DLL, copy any result out with GetObject and then call Free.
' Device reads and writes, backup, project loading, kind and address lookup, wait type, CF check
' and node property calls each have a plain form and an M form whose first argument is an
' hProServer handle the caller holds; the constant groups are the values the flag, mode and kind
' arguments take.
Option Strict Off 

Imports System.Runtime.InteropServices

''' <summary>
''' As a Module, all its members are shared and callable without qualification from the rest of the
''' project, while the wrappers still name the nested class in full as ProEasy.MarshalVariant.
''' </summary>
Module ProEasy

	'クラス定数定義
	'アクセス関数パラメータ定数定義
	Public Const EASY_AppKind_NULL As Short = 0
	''' <summary>
	''' These are the Short values passed as wAppKind to the Variant read and write wrappers and to
	''' StrDataToVariant, and the same Short type that EasyGetAppKind fills through its ByRef
	''' argument; 1 to 12 follow in sequence after the zero NULL value.
	''' </summary>
	Public Const EASY_AppKind_Bit As Short = 1
	Public Const EASY_AppKind_SignedWord As Short = 2
	Public Const EASY_AppKind_UnsignedWord As Short = 3
	Public Const EASY_AppKind_HexWord As Short = 4
	Public Const EASY_AppKind_BCDWord As Short = 5
	Public Const EASY_AppKind_SignedDWord As Short = 6
	Public Const EASY_AppKind_UnsignedDWord As Short = 7
	Public Const EASY_AppKind_HexDWord As Short = 8
	Public Const EASY_AppKind_BCDDWord As Short = 9
	Public Const EASY_AppKind_Float As Short = 10
	Public Const EASY_AppKind_Real As Short = 11
	Public Const EASY_AppKind_Str As Short = 12
	''' <summary>
	''' &amp;H201 is 513, well outside the 0 to 12 run, so a range test such as Case 1 To 12 does
	''' not include it.
	''' </summary>
	Public Const EASY_AppKind_BOOL As Short = &H201

	''' <summary>
	''' These are BackupDataType codes for EasyBackupDataRead, EasyBackupDataWrite and their M
	''' forms; they are small consecutive integers rather than single bits, so they cannot be
	''' combined with Or.
	''' </summary>
	Public Const EASY_BackupDataType_FILING As Integer = 1		'ファイリング領域
	Public Const EASY_BackupDataType_LOG As Integer = 2			'ログ領域
	Public Const EASY_BackupDataType_TREND As Integer = 3			'トレンド領域
	Public Const EASY_BackupDataType_SAMPLING As Integer = 4		'サンプリングトレース領域
	Public Const EASY_BackupDataType_ALARMHISTRY As Integer = 6	'アラームヒストリー領域
	Public Const EASY_BackupDataType_ALARMLOG As Integer = 7		'ALARM LOG 領域
	Public Const EASY_BackupDataType_ALARMBLOCK1 As Integer = 5	'ALARM領域_BLOCK1
	''' <summary>
	''' Block 2 shares the value 6 with ALARMHISTRY, and block 3 shares 7 with ALARMLOG, so a Select
	''' Case over these constants cannot tell those pairs apart by value and the first matching Case
	''' wins.
	''' </summary>
	Public Const EASY_BackupDataType_ALARMBLOCK2 As Integer = 6	'ALARM領域_BLOCK2
	Public Const EASY_BackupDataType_ALARMBLOCK3 As Integer = 7	'ALARM領域_BLOCK3

	''' <summary>
	''' These values go to the SaveMode argument of EasyBackupDataRead and EasyBackupDataReadM.
	''' </summary>
	Public Const EASY_BackupDataType_SaveMode_Rewrite As Integer = 0		'上書きモード（既存のデータはクリアされます）
	Public Const EASY_BackupDataType_SaveMode_Append As Integer = 1		'追加書き込みモード

	' EasyOutputLog EasyOutputLog で指定可能なレベル。
	' EasyOutputLog で指定するレベルは、EasyInit で指定した出力ログレベルと論理積が１以上の場合（同じ１ビットが立っている場合）のみログを出力する。
	Public Const EASY_LogLevel_SysMessage As Integer = 1  '/* System が outputしたMessage */
	''' <summary>
	''' Each level is one bit, so levels are tested with And; for example, a message at level 4
	''' (AppError) passes an enabled mask of 6 because 4 And 6 = 4, while level 8 (AppStart) gives 8
	''' And 6 = 0 and is dropped.
	''' </summary>
	Public Const EASY_LogLevel_SysError As Integer = 2    '/* System が outputしたError   */
	Public Const EASY_LogLevel_AppError As Integer = 4    '/* Application が outputしたError  */
	Public Const EASY_LogLevel_AppStart As Integer = 8    '/* Application の開始            */
	Public Const EASY_LogLevel_AppEnd As Integer = 16     '/* Application の終了            */
	Public Const EASY_LogLevel_AppWarning As Integer = 32 '/* Application が outputしたWarning*/
	Public Const EASY_LogLevel_AppMessage1 As Integer = 64 '/*  Application がProEasy のDBに登録してある制御変数
	''' <summary>
	''' 128 is the top bit of the Byte that EasyOutputLog takes as bLevel, so all eight levels Or-ed
	''' together make 255, the largest value that parameter can carry.
	''' </summary>
	Public Const EASY_LogLevel_AppMessage2 As Integer = 128 '/* Application がProEasy のDBに登録してある制御変数

	' EasyGetSystemStatus および EasyDispDataBaseStatusDialog で得られる DB Status 値
	Public Const PDB_CODE_START_POLLING_DB As Integer = &H1      'Polling 開始
	''' <summary>
	''' Each status code is a distinct single bit from &amp;H1 up to &amp;H100000, so a combined
	''' value can be split with And; for example, &amp;H101 holds START_POLLING_DB (&amp;H1) and
	''' OPEN_DB (&amp;H100).
	''' </summary>
	Public Const PDB_CODE_STOP_POLLING_DB As Integer = &H2       'Polling 停止
	Public Const PDB_CODE_SLIDER_MOVE As Integer = &H10          'SLIDER が動かされている
	Public Const PDB_CODE_START_TIMEBAR_PLAY As Integer = &H20   'TIME BAR変更機能 動作開始
	Public Const PDB_CODE_STOP_TIMEBAR_PLAY As Integer = &H40    'TIME BAR変更機能 動作停止
	Public Const PDB_CODE_CHANGED_LINK_COUNT As Integer = &H80   'DB File リンク数が変化した(前の状態・値を意味のない物に変える必要がある)
	Public Const PDB_CODE_OPEN_DB As Integer = &H100              'DB File Open された(または、状態が変化した)
	Public Const PDB_CODE_CLOSE_DB As Integer = &H200             'DB File Close された(全ての DB File が Close された)
	Public Const PDB_CODE_CHANGE_DB As Integer = &H400            'DB Change 成功
	Public Const PDB_CODE_CHANGE_DB_ERROR As Integer = &H800      'DB Change 失敗
	Public Const PDB_CODE_CHECK_EXISTENCE As Integer = &H1000     '存在確認要求があった
	Public Const PDB_CODE_SAMPLING_TIME_OVER_RUN As Integer = &H2000
	Public Const PDB_CODE_START_SAMPLING As Integer = &H4000     'SAMPLING START(ログ等 PollingType  は Onesample だけど実際は複数の
	Public Const PDB_CODE_TEST_POLLING As Integer = &H10000      'Test Sampling を行っている
	Public Const PDB_CODE_ONE_TIME_POLLING As Integer = &H20000  'One Time Polling を行っている
	Public Const PDB_CODE_GET_ONE_RECORD As Integer = &H40000    'One Record Get を行っている
	Public Const PDB_CODE_TIMEBAR_NOW_MODE As Integer = &H80000  'TimeBar の Position を Now にした
	Public Const PDB_CODE_REBUILT_DB_FILE As Integer = &H100000  'DataBase File を Create しなおした

	' EasyDispDataBaseStatus のオプション件
	Public Const EASY_DS_POPUP As Integer = 0                                     'Database状態表示ダイアログを表示する
	''' <summary>
	''' The options pair up on separate bits: POPUP/CHILD on bit 0, SHOW/HIDE_DB_BUTTON on bit 1 and
	''' SHOW/HIDE_DIALOG on bit 2, with each SHOW or POPUP form being 0. They combine with Or, so
	''' CHILD Or HIDE_DB_BUTTON is 3, and adding HIDE_DIALOG gives 7.
	''' </summary>
	Public Const EASY_DS_CHILD As Integer = 1                                     '親ウィンドウの子供(Owner,Parent)として表示される
	Public Const EASY_DS_SHOW_DB_BUTTON As Integer = 0                            'Open/Close Database ボタンが表示されダイアログからも操作可能
	Public Const EASY_DS_HIDE_DB_BUTTON As Integer = 2                            'Open/Close Database ボタンが表示されない
	Public Const EASY_DS_SHOW_DIALOG As Integer = 0                               'データベース状態表示ダイアログが表示される
	Public Const EASY_DS_HIDE_DIALOG As Integer = 4                               'データベース状態表示ダイアログが表示されない（Open/CloseファイルAPI
	'	が呼ばれた時にダイアログが表示されない）

	' Polling 状態
	Public Const PDB_PollingStatus_Stop As Integer = 0         '停止中					PDB_CODE_STOP_POLLING_DB 状態の時 'Polling 停止
	''' <summary>
	''' Unlike the PDB_CODE bits, these are consecutive states 0 to 4, so they are compared with =
	''' rather than tested with And.
	''' </summary>
	Public Const PDB_PollingStatus_Wait As Integer = 1         '待機中					PDB_CODE_START_POLLING_DB 状態で Ｐollingの待機中
	Public Const PDB_PollingStatus_NowSampling As Integer = 2  'サンプリング中			PDB_CODE_START_POLLING_DB 状態で Ｐollingを行っている
	Public Const PDB_PollingStatus_Closed As Integer = 3       'Database未Openet'		Database file を Open してない状態
	Public Const PDB_PollingStatus_Cancel As Integer = 4       'キャンセル				サンプリング中にキャンセルされた場合

	' GetTimeBarPositionStatus の得られるタイムバー表示位置ステータス,
	' および、GetTimeBarPositionStatus に渡すステータス定数
	Public Const EASY_TB_STATUS_NOW As Integer = 0       '現在のデータ               EASY_TB_STATUS_NOW には、NowTimeを反映しない
	''' <summary>
	''' These are consecutive single values 0 to 3, compared with = rather than combined.
	''' </summary>
	Public Const EASY_TB_STATUS_PAST As Integer = 1      '過去データ
	Public Const EASY_TB_STATUS_INDEX As Integer = 2     'インデックス指定データ
	Public Const EASY_TB_STATUS_LAST_READ As Integer = 3 '前回表示位置

	' TimeBar の書き込みモード
	Public Const EASY_TB_WRITE_SKIP As Integer = 0		'書き込みを行わない
	''' <summary>
	''' These are single-value modes 0 to 3 for the dwWriteMode argument of EasySetTimeBarWriteMode
	''' and EasySetTimeBarWriteModeM.
	''' </summary>
	Public Const EASY_TB_WRITE_ERROR As Integer = 1		'書き込みエラーを返す
	Public Const EASY_TB_WRITE_DATA_BASE As Integer = 2	'内部DataBase 制御変数に書き込む
	Public Const EASY_TB_WRITE_GP As Integer = 3			'実際のGPを制御する

	''' <summary>
	''' Builds the fixed-length byte buffer that the string write wrappers pass to the DLL. The
	''' string is encoded with the process default encoding, then copied into an array of exactly
	''' wCount bytes, cut off when longer and padded with zero bytes when shorter. For "ABCDE" in an
	''' encoding where these letters take one byte each, wCount 3 yields A B C, and wCount 8 yields
	''' A B C D E followed by three zero bytes. wCount counts bytes, not characters, so a character
	''' that encodes to two bytes uses two of the slots.
	''' </summary>
	Public Function MarshalStringOut(ByVal strData As String, ByVal wCount As Short) As Byte()
		Dim lResult As Integer
		Dim bytDataIn() As Byte
		Dim bytDataOut() As Byte
		Dim lDataCount As Integer
		Dim i As Integer

		bytDataIn = System.Text.Encoding.Default.GetBytes(strData)
		' With an upper bound of wCount - 1 the array has exactly wCount elements, all starting at
		' zero; for wCount 0 the bound is -1, the array is empty and the copy loop below never
		' runs.
		ReDim bytDataOut(wCount - 1)
		lDataCount = bytDataIn.Length
		' lResult becomes the smaller of the encoded length and wCount, which bounds the copy so
		' that neither array is indexed past its end.
		If lDataCount < wCount Then
			lResult = lDataCount
		Else
			lResult = wCount
		End If
		For i = 0 To lResult - 1
			bytDataOut(i) = bytDataIn(i)
		Next i
		' Positions from lResult to wCount - 1 keep the zero value set by ReDim, and that is what
		' pads a short string.
		Return bytDataOut
	End Function

	''' <summary>
	''' Owns one block of COM task memory that holds a native VARIANT for the length of a single DLL
	''' call. Every wrapper follows the same order: construct, pass GetVariantPtr to the DLL, call
	''' GetObject while the memory is still alive when a result is wanted, then call Free exactly
	''' once. The class has no finalizer, so an instance that is never freed keeps its memory, and
	''' any use after Free touches released memory.
	''' </summary>
	Public Class MarshalVariant
		''' <summary>
		''' VariantClear releases whatever the VARIANT owns, such as a BSTR or a SAFEARRAY, and
		''' resets it to empty, but it does not free the memory the VARIANT itself occupies.
		''' </summary>
		Declare Function VariantClear Lib "OleAut32.DLL" (ByVal pvData As IntPtr) As Integer
		''' <summary>
		''' This is the native address returned by AllocCoTaskMem; it is never changed, so it still
		''' holds the same address after Free.
		''' </summary>
		Private m_iptrData As IntPtr
		Public Sub New(ByVal objData As Object)
			' 32 bytes is at least the size of a native VARIANT in both 32-bit and 64-bit
			' processes (16 and 24 bytes). GetNativeVariantForObject then writes objData into that
			' block, so the DLL receives an initialized value rather than raw memory, and a type
			' it cannot convert fails here, before the DLL is called.
			m_iptrData = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(32)
			System.Runtime.InteropServices.Marshal.GetNativeVariantForObject(objData, m_iptrData)
		End Sub
		Public Sub New()
			m_iptrData = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(32)
			' Passing Nothing yields an empty VARIANT, which is the starting state for calls in
			' which the DLL writes its result through the pointer.
			System.Runtime.InteropServices.Marshal.GetNativeVariantForObject(Nothing, m_iptrData)
		End Sub
		Public Sub Free()
			' VariantClear must run before FreeCoTaskMem: freeing first would leave any string or
			' array the VARIANT holds with no owner, and clearing afterwards would touch released
			' memory.
			VariantClear(m_iptrData)
			System.Runtime.InteropServices.Marshal.FreeCoTaskMem(m_iptrData)
		End Sub
		''' <summary>
		''' This returns the raw pointer itself, so the DLL reads or writes the VARIANT in place;
		''' the pointer is valid only until Free.
		''' </summary>
		Public Function GetVariantPtr() As IntPtr
			Return m_iptrData
		End Function
		''' <summary>
		''' Converts the current VARIANT into a separate managed object, such as a String for a BSTR
		''' or an array for a SAFEARRAY, so the result survives the later Free; an empty VARIANT
		''' comes back as Nothing.
		''' </summary>
		Public Function GetObject() As Object
			Return System.Runtime.InteropServices.Marshal.GetObjectForNativeVariant(m_iptrData)
		End Function
	End Class

	'共通関数
	Declare Function EasyGetSystemStatus Lib "ProEasy.DLL" () As Integer											'ProEasyの状態取得
	''' <summary>
	''' The In and Out attributes make the marshaler copy whatever the DLL writes into
	''' osErrorMessage back into the caller's array, so the array must already be allocated.
	''' </summary>
	Declare Function _EasyLoadErrorMessage Lib "ProEasy.DLL" Alias "EasyLoadErrorMessage" (ByVal iErrorCode As Integer, <[In](), Out()> ByVal osErrorMessage() As Byte) As Integer

	''' <summary>
	''' Dim bytData(512) sets an upper bound, so the buffer holds 513 bytes, and all of them are
	''' decoded with the default encoding. The text therefore comes back followed by a NUL character
	''' for every byte the DLL left at zero; the DLL's status is returned, and the text goes out
	''' through osErrorMessage.
	''' </summary>
	Public Function EasyLoadErrorMessage(ByVal iErrorCode As Integer, ByRef osErrorMessage As String) As Integer
		Dim lResult As Integer
		Dim bytData(512) As Byte
		lResult = _EasyLoadErrorMessage(iErrorCode, bytData)
		osErrorMessage = System.Text.Encoding.Default.GetString(bytData)
		Return lResult
	End Function
	''' <summary>
	''' Makes the same call and uses the same 513-byte buffer as the overload above but returns only
	''' the decoded text; the overload above is the one that also gives the DLL's status.
	''' </summary>
	Public Function EasyLoadErrorMessage(ByVal iErrorCode As Integer) As String
		Dim lResult As Integer
		Dim bytData(512) As Byte
		lResult = _EasyLoadErrorMessage(iErrorCode, bytData)
		Dim strReturn As String
		strReturn = System.Text.Encoding.Default.GetString(bytData)
		Return strReturn
	End Function

	''' <summary>
	''' The wrappers below pass the Integer results of these and the other Declares through
	''' unchanged; none of them inspects or converts a status.
	''' </summary>
	Declare Function EasyInit Lib "ProEasy.DLL" () As Integer														'ProEasy初期処理
	Declare Function EasyTerm Lib "ProEasy.DLL" () As Integer														'ProEasy終了処理
	''' <summary>
	''' A Declare without Ansi, Unicode or Auto marshals as ANSI, so sPrompt and sMessage, like the
	''' other String parameters here that have no MarshalAs attribute, reach the DLL as
	''' null-terminated ANSI strings. Under Option Strict Off an Integer level passed as bLevel is
	''' narrowed to Byte implicitly, and a value above 255 fails with an overflow.
	''' </summary>
	Declare Function EasyOutputLog Lib "ProEasy.DLL" (ByVal bLevel As Byte, ByVal sPrompt As String, ByVal sMessage As String) As Integer				'ログファイルにメッセージを出力する
	Declare Function EasyOutputLogClear Lib "ProEasy.DLL" () As Integer												'ログクリア

	''' <summary>
	''' The element type follows the function name: Short for bit, 16-bit and BCD16, Integer for
	''' 32-bit and BCD32, Single for Float and Double for Double. wCount is passed alongside the
	''' array and is not checked against its length here, so the caller must keep the two
	''' consistent.
	''' </summary>
	Declare Function WriteDeviceBit Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer					'ビットデバイス出力
	Declare Function WriteDevice16 Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer				'２進数（１６ｂｉｔ）デバイス出力
	Declare Function WriteDevice32 Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdwData() As Integer, ByVal wCount As Short) As Integer				'２進数(３２ｂｉｔ）デバイス出力
	Declare Function WriteDeviceBCD16 Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer				'ＢＣＤ（１６ｂｉｔ）デバイス出力
	Declare Function WriteDeviceBCD32 Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdwData() As Integer, ByVal wCount As Short) As Integer			'ＢＣＤ（３２ｂｉｔ）デバイス出力
	Declare Function WriteDeviceFloat Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pflData() As Single, ByVal wCount As Short) As Integer				'単精度浮動小数点デバイス出力
	Declare Function WriteDeviceDouble Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdbData() As Double, ByVal wCount As Short) As Integer			'倍精度浮動小数デバイス出力
	''' <summary>
	''' This is the raw form that takes a byte array; the public WriteDeviceStr below builds that
	''' array with MarshalStringOut.
	''' </summary>
	Declare Function _WriteDeviceStr Lib "ProEasy.DLL" Alias "WriteDeviceStr" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal psData() As Byte, ByVal wCount As Short) As Integer					'文字列デバイス出力
	''' <summary>
	''' pvData is a pointer to a native VARIANT, which the WriteDeviceVariant wrapper supplies from
	''' a MarshalVariant; wAppKind takes one of the EASY_AppKind constants.
	''' </summary>
	Declare Function _WriteDeviceVariant Lib "ProEasy.DLL" Alias "WriteDeviceVariant" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As IntPtr, ByVal wCount As Short, ByVal wAppKind As Short) As Integer				'その他の型でのデバイス出力

	''' <summary>
	''' Converts psData into exactly wCount bytes through MarshalStringOut and passes the same
	''' wCount, so the buffer length and the count always agree; text longer than wCount bytes is
	''' cut off.
	''' </summary>
	Public Function WriteDeviceStr(ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal psData As String, ByVal wCount As Short) As Integer
		Dim lResult As Integer
		lResult = _WriteDeviceStr(bsNodeName, bsDeviceName, MarshalStringOut(psData, wCount), wCount)
		Return lResult
	End Function
	''' <summary>
	''' Packs pvData into a native VARIANT, passes its pointer to the DLL, then frees it, so the
	''' VARIANT lives only for this call; the DLL's status is returned unchanged.
	''' </summary>
	Public Function WriteDeviceVariant(ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As Object, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
		Dim objCvtData As ProEasy.MarshalVariant
		Dim lResult As Integer
		' The constructor converts pvData with GetNativeVariantForObject; for example, an Integer
		' becomes a 4-byte integer VARIANT and a Short() array becomes a SAFEARRAY of 16-bit
		' integers.
		objCvtData = New ProEasy.MarshalVariant(pvData)
		' The pointer is used only during this call, because Free releases it on the next line, so
		' the DLL cannot rely on it afterwards.
		lResult = _WriteDeviceVariant(bsNodeName, bsDeviceName, objCvtData.GetVariantPtr, wCount, wAppKind)
		' Free clears and releases the VARIANT, and no value is read back from it here.
		objCvtData.Free()
		Return lResult
	End Function
	''' <summary>
	''' The D-suffixed Declares repeat the plain ones with identical parameter lists and separate
	''' DLL entry points; their wrappers, WriteDeviceStrD and WriteDeviceVariantD, follow the same
	''' steps as the plain ones.
	''' </summary>
	Declare Function WriteDeviceBitD Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer					'ビットデバイス出力
	Declare Function WriteDevice16D Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer				'２進数（１６ｂｉｔ）デバイス出力
	Declare Function WriteDevice32D Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdwData() As Integer, ByVal wCount As Short) As Integer				'２進数(３２ｂｉｔ）デバイス出力
	Declare Function WriteDeviceBCD16D Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer				'ＢＣＤ（１６ｂｉｔ）デバイス出力
	Declare Function WriteDeviceBCD32D Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdwData() As Integer, ByVal wCount As Short) As Integer			'ＢＣＤ（３２ｂｉｔ）デバイス出力
	Declare Function WriteDeviceFloatD Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pflData() As Single, ByVal wCount As Short) As Integer				'単精度浮動小数点デバイス出力
	Declare Function WriteDeviceDoubleD Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdbData() As Double, ByVal wCount As Short) As Integer			'倍精度浮動小数デバイス出力
	Declare Function _WriteDeviceStrD Lib "ProEasy.DLL" Alias "WriteDeviceStrD" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal psData() As Byte, ByVal wCount As Short) As Integer					'文字列デバイス出力
	Declare Function _WriteDeviceVariantD Lib "ProEasy.DLL" Alias "WriteDeviceVariantD" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As IntPtr, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
	''' <summary>
	''' Follows the same steps as WriteDeviceStr, calling the WriteDeviceStrD entry point.
	''' </summary>
	Public Function WriteDeviceStrD(ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal psData As String, ByVal wCount As Short) As Integer
		Dim lResult As Integer
		lResult = _WriteDeviceStrD(bsNodeName, bsDeviceName, MarshalStringOut(psData, wCount), wCount)
		Return lResult
	End Function
	''' <summary>
	''' Uses the same MarshalVariant sequence as WriteDeviceVariant, calling the WriteDeviceVariantD
	''' entry point.
	''' </summary>
	Public Function WriteDeviceVariantD(ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As Object, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
		Dim objCvtData As ProEasy.MarshalVariant
		Dim lResult As Integer
		objCvtData = New ProEasy.MarshalVariant(pvData)
		lResult = _WriteDeviceVariantD(bsNodeName, bsDeviceName, objCvtData.GetVariantPtr, wCount, wAppKind)
		objCvtData.Free()
		Return lResult
	End Function
	''' <summary>
	''' The read calls mark each array with In and Out so that values the DLL writes are copied back
	''' into it; the caller allocates the array beforehand, with the element type the function name
	''' gives.
	''' </summary>
	Declare Function ReadDeviceBit Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer						'ビットデバイス入力
	Declare Function ReadDevice16 Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer					'２進数（１６ｂｉｔ）デバイス入力
	Declare Function ReadDevice32 Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdwData() As Integer, ByVal wCount As Short) As Integer				'２進数(３２ｂｉｔ）デバイス入力
	Declare Function ReadDeviceBCD16 Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer				'ＢＣＤ（１６ｂｉｔ）デバイス入力
	Declare Function ReadDeviceBCD32 Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdwData() As Integer, ByVal wCount As Short) As Integer			'ＢＣＤ（３２ｂｉｔ）デバイス入力
	Declare Function ReadDeviceFloat Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pflData() As Single, ByVal wCount As Short) As Integer					'単精度浮動小数点デバイス入力
	Declare Function ReadDeviceDouble Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdbData() As Double, ByVal wCount As Short) As Integer				'倍精度浮動小数デバイス入力
	''' <summary>
	''' This is the raw byte-buffer form; ReadDeviceStr below allocates the buffer and decodes it.
	''' </summary>
	Declare Function _ReadDeviceStr Lib "ProEasy.DLL" Alias "ReadDeviceStr" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal psData() As Byte, ByVal wCount As Short) As Integer						'文字列デバイス入力
	''' <summary>
	''' Here ReadDeviceVariant passes an empty VARIANT and reads the value back after the call,
	''' instead of packing a value in.
	''' </summary>
	Declare Function _ReadDeviceVariant Lib "ProEasy.DLL" Alias "ReadDeviceVariant" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As IntPtr, ByVal wCount As Short, ByVal wAppKind As Short) As Integer					'その他の型でのデバイス入力
	''' <summary>
	''' Reads into a new wCount-byte buffer and decodes the whole buffer, not just up to the first
	''' zero. For example, with wCount 10 and six ASCII bytes followed by zeros, psData is the six
	''' characters plus four NUL characters.
	''' </summary>
	Public Function ReadDeviceStr(ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef psData As String, ByVal wCount As Short) As Integer
		Dim lResult As Integer
		Dim bytData() As Byte
		' An upper bound of wCount - 1 gives exactly wCount bytes, matching the count passed to
		' the DLL; wCount 0 gives an empty array and an empty psData.
		ReDim bytData(wCount - 1)
		lResult = _ReadDeviceStr(bsNodeName, bsDeviceName, bytData, wCount)
		psData = System.Text.Encoding.Default.GetString(bytData)
		Return lResult
	End Function
	''' <summary>
	''' Returns the DLL's result through pvData as a managed object whose type follows the VARIANT
	''' the DLL produced; pvData is Nothing if the VARIANT is left empty.
	''' </summary>
	Public Function ReadDeviceVariant(ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef pvData As Object, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
		Dim objCvtData As ProEasy.MarshalVariant
		Dim lResult As Integer
		' Starting from an empty VARIANT gives the DLL a valid value that owns nothing for it to
		' overwrite.
		objCvtData = New ProEasy.MarshalVariant()
		lResult = _ReadDeviceVariant(bsNodeName, bsDeviceName, objCvtData.GetVariantPtr, wCount, wAppKind)
		' GetObject must run before Free, because Free clears the VARIANT and releases its memory.
		pvData = objCvtData.GetObject()
		' pvData is unaffected by Free because GetObject built a separate managed object.
		objCvtData.Free()
		Return lResult
	End Function
	''' <summary>
	''' These are the D-suffixed read entry points, with the same parameters as the plain reads.
	''' </summary>
	Declare Function ReadDeviceBitD Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer						'ビットデバイス入力
	Declare Function ReadDevice16D Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer					'２進数（１６ｂｉｔ）デバイス入力
	Declare Function ReadDevice32D Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdwData() As Integer, ByVal wCount As Short) As Integer				'２進数(３２ｂｉｔ）デバイス入力
	Declare Function ReadDeviceBCD16D Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer				'ＢＣＤ（１６ｂｉｔ）デバイス入力
	Declare Function ReadDeviceBCD32D Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdwData() As Integer, ByVal wCount As Short) As Integer			'ＢＣＤ（３２ｂｉｔ）デバイス入力
	Declare Function ReadDeviceFloatD Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pflData() As Single, ByVal wCount As Short) As Integer					'単精度浮動小数点デバイス入力
	Declare Function ReadDeviceDoubleD Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdbData() As Double, ByVal wCount As Short) As Integer				'倍精度浮動小数デバイス入力
	Declare Function _ReadDeviceStrD Lib "ProEasy.DLL" Alias "ReadDeviceStrD" (ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal psData() As Byte, ByVal wCount As Short) As Integer						'文字列デバイス入力
	Declare Function _ReadDeviceVariantD Lib "ProEasy.DLL" Alias "ReadDeviceVariantD" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As IntPtr, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
	''' <summary>
	''' Uses the same buffer sizing and full decoding as ReadDeviceStr, calling the ReadDeviceStrD
	''' entry point.
	''' </summary>
	Public Function ReadDeviceStrD(ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef psData As String, ByVal wCount As Short) As Integer
		Dim lResult As Integer
		Dim bytData() As Byte
		ReDim bytData(wCount - 1)
		lResult = _ReadDeviceStrD(bsNodeName, bsDeviceName, bytData, wCount)
		psData = System.Text.Encoding.Default.GetString(bytData)
		Return lResult
	End Function
	''' <summary>
	''' Uses the same empty-VARIANT sequence as ReadDeviceVariant, calling the ReadDeviceVariantD
	''' entry point.
	''' </summary>
	Public Function ReadDeviceVariantD(ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef pvData As Object, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
		Dim objCvtData As ProEasy.MarshalVariant
		Dim lResult As Integer
		objCvtData = New ProEasy.MarshalVariant()
		lResult = _ReadDeviceVariantD(bsNodeName, bsDeviceName, objCvtData.GetVariantPtr, wCount, wAppKind)
		pvData = objCvtData.GetObject()
		objCvtData.Free()
		Return lResult
	End Function
	''' <summary>
	''' BackupDataType takes an EASY_BackupDataType code and SaveMode takes a SaveMode_Rewrite or
	''' SaveMode_Append value.
	''' </summary>
	Declare Function EasyBackupDataRead Lib "ProEasy.DLL" (ByVal sSaveFileName As String, ByVal sNodeName As String, ByVal BackupDataType As Integer, ByVal SaveMode As Integer) As Integer		'データの読み込み
	''' <summary>
	''' Unlike EasyBackupDataRead, this call takes no SaveMode.
	''' </summary>
	Declare Function EasyBackupDataWrite Lib "ProEasy.DLL" (ByVal sSourceFileName As String, ByVal sNodeName As String, ByVal BackupDataType As Integer) As Integer		'データの書き込み

	Declare Function EasyLoadNetworkProject Lib "ProEasy.DLL" (ByVal sDBName As String, ByVal dwSetOrAdd As Integer) As Integer											'Databaseを読み込む
	''' <summary>
	''' wAppKind is ByRef, so the DLL writes into the caller's Short, which has the same type as the
	''' EASY_AppKind constants and the wAppKind argument of the Variant wrappers.
	''' </summary>
	Declare Function EasyGetAppKind Lib "ProEasy.DLL" (ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef wAppKind As Short) As Integer				'デバイス名から型を得る

	''' <summary>
	''' oExPLCType is ByRef and receives an Integer from the DLL alongside the address text written
	''' into the byte array.
	''' </summary>
	Declare Function _EasyGetIPAdr Lib "ProEasy.DLL" Alias "EasyGetIPAdr" (ByVal bsNodeName As String, <[In](), Out()> ByVal osIPAdr() As Byte, ByRef oExPLCType As Integer) As Integer				'Node名からIPアドレスを取得する
	''' <summary>
	''' Supplies a 33-byte buffer (upper bound 32) and decodes all of it, so osIPAdr carries NUL
	''' characters after the address; for example, a 13-byte address leaves 20 of them.
	''' </summary>
	Public Function EasyGetIPAdr(ByVal bsNodeName As String, ByRef osIPAdr As String, ByRef oExPLCType As Integer) As Integer
		Dim lResult As Integer
		Dim bytData(32) As Byte
		lResult = _EasyGetIPAdr(bsNodeName, bytData, oExPLCType)
		osIPAdr = System.Text.Encoding.Default.GetString(bytData)
		Return lResult
	End Function
	''' <summary>
	''' The M forms further down take the same dwWaitType with an hProServer handle in front.
	''' </summary>
	Declare Function EasySetWaitType Lib "ProEasy.DLL" (ByVal dwWaitType As Integer) As Integer														'通信待ちタイプを設定
	Declare Function EasyGetWaitType Lib "ProEasy.DLL" () As Integer																			'通信待ちタイプを得る

	'サーバー側でのワークエリアを確保します
	Declare Function CreateProServerHandle Lib "ProEasy.DLL" () As Integer																		'管理ハンドル作成

	'サーバー側で作成したdpProServerを消す
	Declare Function DeleteProServerHandle Lib "ProEasy.DLL" (ByVal hProServer As Integer) As Integer											'管理ハンドル消去

	'ビットデバイス出力
	Declare Function WriteDeviceBitM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'２進数（１６ｂｉｔ）デバイス出力
	Declare Function WriteDevice16M Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'２進数(３２ｂｉｔ）デバイス出力
	Declare Function WriteDevice32M Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdwData() As Integer, ByVal wCount As Short) As Integer

	'ＢＣＤ（１６ｂｉｔ）デバイス出力
	Declare Function WriteDeviceBCD16M Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'ＢＣＤ（３２ｂｉｔ）デバイス出力
	Declare Function WriteDeviceBCD32M Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdwData() As Integer, ByVal wCount As Short) As Integer

	'単精度浮動小数点デバイス出力
	Declare Function WriteDeviceFloatM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pflData() As Single, ByVal wCount As Short) As Integer

	'倍精度浮動小数デバイス出力
	Declare Function WriteDeviceDoubleM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdbData() As Double, ByVal wCount As Short) As Integer

	'文字列デバイス出力
	Declare Function _WriteDeviceStrM Lib "ProEasy.DLL" Alias "WriteDeviceStrM" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal psData() As Byte, ByVal wCount As Short) As Integer

	'その他の型でのデバイス出力
	Declare Function _WriteDeviceVariantM Lib "ProEasy.DLL" Alias "WriteDeviceVariantM" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As IntPtr, ByVal wCount As Short, ByVal wAppKind As Short) As Integer

	''' <summary>
	''' Uses the same MarshalStringOut sizing as WriteDeviceStr, with hProServer passed first; the
	''' wrapper neither creates nor releases that handle, so the caller owns it.
	''' </summary>
	Public Function WriteDeviceStrM(ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal psData As String, ByVal wCount As Short) As Integer
		Dim lResult As Integer
		lResult = _WriteDeviceStrM(hProServer, bsNodeName, bsDeviceName, MarshalStringOut(psData, wCount), wCount)
		Return lResult
	End Function
	''' <summary>
	''' Uses the same VARIANT sequence as WriteDeviceVariant, with the hProServer handle passed as
	''' the first argument.
	''' </summary>
	Public Function WriteDeviceVariantM(ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As Object, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
		Dim objCvtData As ProEasy.MarshalVariant
		Dim lResult As Integer
		objCvtData = New ProEasy.MarshalVariant(pvData)
		lResult = _WriteDeviceVariantM(hProServer, bsNodeName, bsDeviceName, objCvtData.GetVariantPtr, wCount, wAppKind)
		objCvtData.Free()
		Return lResult
	End Function

	'ビットデバイス出力
	Declare Function WriteDeviceBitDM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'２進数（１６ｂｉｔ）デバイス出力
	Declare Function WriteDevice16DM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'２進数(３２ｂｉｔ）デバイス出力
	Declare Function WriteDevice32DM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdwData() As Integer, ByVal wCount As Short) As Integer

	'ＢＣＤ（１６ｂｉｔ）デバイス出力
	Declare Function WriteDeviceBCD16DM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'ＢＣＤ（３２ｂｉｔ）デバイス出力
	Declare Function WriteDeviceBCD32DM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdwData() As Integer, ByVal wCount As Short) As Integer

	'単精度浮動小数点デバイス出力
	Declare Function WriteDeviceFloatDM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pflData() As Single, ByVal wCount As Short) As Integer

	'倍精度浮動小数デバイス出力
	Declare Function WriteDeviceDoubleDM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pdbData() As Double, ByVal wCount As Short) As Integer

	'文字列デバイス出力
	Declare Function _WriteDeviceStrDM Lib "ProEasy.DLL" Alias "WriteDeviceStrDM" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal psData() As Byte, ByVal wCount As Short) As Integer

	'その他の型でのデバイス出力
	Declare Function _WriteDeviceVariantDM Lib "ProEasy.DLL" Alias "WriteDeviceVariantDM" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As IntPtr, ByVal wCount As Short, ByVal wAppKind As Short) As Integer

	''' <summary>
	''' Combines the DM entry point with the hProServer handle; the buffer is built the same way as
	''' in WriteDeviceStr.
	''' </summary>
	Public Function WriteDeviceStrDM(ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal psData As String, ByVal wCount As Short) As Integer
		Dim lResult As Integer
		lResult = _WriteDeviceStrDM(hProServer, bsNodeName, bsDeviceName, MarshalStringOut(psData, wCount), wCount)
		Return lResult
	End Function
	''' <summary>
	''' Uses the same VARIANT sequence as WriteDeviceVariant, calling the DM entry point with
	''' hProServer passed first.
	''' </summary>
	Public Function WriteDeviceVariantDM(ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As Object, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
		Dim objCvtData As ProEasy.MarshalVariant
		Dim lResult As Integer
		objCvtData = New ProEasy.MarshalVariant(pvData)
		lResult = _WriteDeviceVariantDM(hProServer, bsNodeName, bsDeviceName, objCvtData.GetVariantPtr, wCount, wAppKind)
		objCvtData.Free()
		Return lResult
	End Function

	'ビットデバイス入力
	Declare Function ReadDeviceBitM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'２進数（１６ｂｉｔ）デバイス入力
	Declare Function ReadDevice16M Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'２進数(３２ｂｉｔ）デバイス入力
	Declare Function ReadDevice32M Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdwData() As Integer, ByVal wCount As Short) As Integer

	'ＢＣＤ（１６ｂｉｔ）デバイス入力
	Declare Function ReadDeviceBCD16M Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'ＢＣＤ（３２ｂｉｔ）デバイス入力
	Declare Function ReadDeviceBCD32M Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdwData() As Integer, ByVal wCount As Short) As Integer

	'単精度浮動小数点デバイス入力
	Declare Function ReadDeviceFloatM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pflData() As Single, ByVal wCount As Short) As Integer

	'倍精度浮動小数デバイス入力
	Declare Function ReadDeviceDoubleM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdbData() As Double, ByVal wCount As Short) As Integer

	'文字列デバイス入力
	Declare Function _ReadDeviceStrM Lib "ProEasy.DLL" Alias "ReadDeviceStrM" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal psData() As Byte, ByVal wCount As Short) As Integer

	'その他の型でのデバイス入力
	Declare Function _ReadDeviceVariantM Lib "ProEasy.DLL" Alias "ReadDeviceVariantM" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As IntPtr, ByVal wCount As Short, ByVal wAppKind As Short) As Integer

	''' <summary>
	''' Decodes the full wCount-byte buffer, as ReadDeviceStr does, with hProServer passed first.
	''' </summary>
	Public Function ReadDeviceStrM(ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef psData As String, ByVal wCount As Short) As Integer
		Dim lResult As Integer
		Dim bytData() As Byte
		ReDim bytData(wCount - 1)
		lResult = _ReadDeviceStrM(hProServer, bsNodeName, bsDeviceName, bytData, wCount)
		psData = System.Text.Encoding.Default.GetString(bytData)
		Return lResult
	End Function
	''' <summary>
	''' Uses the same empty-VARIANT sequence as ReadDeviceVariant, with hProServer passed first;
	''' GetObject again runs before Free.
	''' </summary>
	Public Function ReadDeviceVariantM(ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef pvData As Object, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
		Dim objCvtData As ProEasy.MarshalVariant
		Dim lResult As Integer
		objCvtData = New ProEasy.MarshalVariant()
		lResult = _ReadDeviceVariantM(hProServer, bsNodeName, bsDeviceName, objCvtData.GetVariantPtr, wCount, wAppKind)
		pvData = objCvtData.GetObject()
		objCvtData.Free()
		Return lResult
	End Function

	'ビットデバイス入力
	Declare Function ReadDeviceBitDM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'２進数（１６ｂｉｔ）デバイス入力
	Declare Function ReadDevice16DM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'２進数(３２ｂｉｔ）デバイス入力
	Declare Function ReadDevice32DM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdwData() As Integer, ByVal wCount As Short) As Integer

	'ＢＣＤ（１６ｂｉｔ）デバイス入力
	Declare Function ReadDeviceBCD16DM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pwData() As Short, ByVal wCount As Short) As Integer

	'ＢＣＤ（３２ｂｉｔ）デバイス入力
	Declare Function ReadDeviceBCD32DM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdwData() As Integer, ByVal wCount As Short) As Integer

	'単精度浮動小数点デバイス入力
	Declare Function ReadDeviceFloatDM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pflData() As Single, ByVal wCount As Short) As Integer

	'倍精度浮動小数デバイス入力
	Declare Function ReadDeviceDoubleDM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal pdbData() As Double, ByVal wCount As Short) As Integer

	'文字列デバイス入力
	Declare Function _ReadDeviceStrDM Lib "ProEasy.DLL" Alias "ReadDeviceStrDM" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, <[In](), Out()> ByVal psData() As Byte, ByVal wCount As Short) As Integer

	'その他の型でのデバイス入力
	Declare Function _ReadDeviceVariantDM Lib "ProEasy.DLL" Alias "ReadDeviceVariantDM" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByVal pvData As IntPtr, ByVal wCount As Short, ByVal wAppKind As Short) As Integer

	''' <summary>
	''' Uses ReadDeviceStr's buffer sizing and decoding with the DM entry point and hProServer.
	''' </summary>
	Public Function ReadDeviceStrDM(ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef psData As String, ByVal wCount As Short) As Integer
		Dim lResult As Integer
		Dim bytData() As Byte
		ReDim bytData(wCount - 1)
		lResult = _ReadDeviceStrDM(hProServer, bsNodeName, bsDeviceName, bytData, wCount)
		psData = System.Text.Encoding.Default.GetString(bytData)
		Return lResult
	End Function
	''' <summary>
	''' Uses ReadDeviceVariant's sequence with the DM entry point and hProServer.
	''' </summary>
	Public Function ReadDeviceVariantDM(ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef pvData As Object, ByVal wCount As Short, ByVal wAppKind As Short) As Integer
		Dim objCvtData As ProEasy.MarshalVariant
		Dim lResult As Integer
		objCvtData = New ProEasy.MarshalVariant()
		lResult = _ReadDeviceVariantDM(hProServer, bsNodeName, bsDeviceName, objCvtData.GetVariantPtr, wCount, wAppKind)
		pvData = objCvtData.GetObject()
		objCvtData.Free()
		Return lResult
	End Function

	'データの読み込み
	Declare Function EasyBackupDataReadM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal sSaveFileName As String, ByVal sNodeName As String, ByVal BackupDataType As Integer, ByVal SaveMode As Integer) As Integer

	'データの書き込み
	Declare Function EasyBackupDataWriteM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal sSourceFileName As String, ByVal sNodeName As String, ByVal BackupDataType As Integer) As Integer
	''' <summary>
	''' Each of these M forms adds hProServer as its first argument and otherwise matches the
	''' parameters of its plain counterpart.
	''' </summary>
	Declare Function EasyLoadNetworkProjectM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal sDBName As String, ByVal dwSetOrAdd As Integer) As Integer											'Databaseを読み込む
	Declare Function EasyGetAppKindM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal bsNodeName As String, ByVal bsDeviceName As String, ByRef wAppKind As Short) As Integer			'デバイス名から型を得る
	''' <summary>
	''' This is the raw form; EasyGetIPAdrM below supplies and decodes the buffer.
	''' </summary>
	Declare Function _EasyGetIPAdrM Lib "ProEasy.DLL" Alias "EasyGetIPAdrM" (ByVal hProServer As Integer, ByVal bsNodeName As String, <[In](), Out()> ByVal osIPAdr() As Byte, ByRef oExPLCType As Integer) As Integer			'Node名からIPアドレスを取得する
	Declare Function EasySetWaitTypeM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal dwWaitType As Integer) As Integer												'通信待ちタイプを設定
	Declare Function EasyGetWaitTypeM Lib "ProEasy.DLL" (ByVal hProServer As Integer) As Integer												'通信待ちタイプを得る

	''' <summary>
	''' Uses the same 33-byte buffer and full decoding as EasyGetIPAdr, with hProServer passed
	''' first.
	''' </summary>
	Public Function EasyGetIPAdrM(ByVal hProServer As Integer, ByVal bsNodeName As String, ByRef osIPAdr As String, ByRef oExPLCType As Integer) As Integer
		Dim lResult As Integer
		Dim bytData(32) As Byte
		lResult = _EasyGetIPAdrM(hProServer, bsNodeName, bytData, oExPLCType)
		osIPAdr = System.Text.Encoding.Default.GetString(bytData)
		Return lResult
	End Function

	''' <summary>
	''' To build CSV text, ToCSVStart returns an Integer handle, the ShortToCSV, LongToCSV,
	''' DoubleToCSV and StrToCSV calls each pass one value with that handle as hCsv, and ToCSVEnd
	''' takes it last and hands back the text through its ByRef string.
	''' </summary>
	Declare Function ToCSVStart Lib "ProEasy.DLL" () As Integer													'CSVデータを作成する
	Declare Function ShortToCSV Lib "ProEasy.DLL" (ByVal hCsv As Integer, ByVal i As Short) As Integer
	Declare Function LongToCSV Lib "ProEasy.DLL" (ByVal hCsv As Integer, ByVal l As Integer) As Integer
	Declare Function DoubleToCSV Lib "ProEasy.DLL" (ByVal hCsv As Integer, ByVal db As Double) As Integer
	''' <summary>
	''' AnsiBStr sends s as a BSTR of ANSI characters rather than as the null-terminated ANSI string
	''' that the String parameters without MarshalAs use.
	''' </summary>
	Declare Function StrToCSV Lib "ProEasy.DLL" (ByVal hCsv As Integer, <[In](), MarshalAs(UnmanagedType.AnsiBStr)> ByVal s As String) As Integer
	''' <summary>
	''' ps is ByRef, marked In and Out, and marshaled as AnsiBStr, so the DLL can replace the
	''' caller's string with a new ANSI BSTR that the marshaler converts back into a managed String.
	''' </summary>
	Declare Function ToCSVEnd Lib "ProEasy.DLL" (ByVal hCsv As Integer, <[In](), Out(), MarshalAs(UnmanagedType.AnsiBStr)> ByRef ps As String) As Integer
	''' <summary>
	''' Parsing runs the other way: CSVToStart takes the text and returns an Integer handle for the
	''' CSVTo readers, IsCSVEnd and CSVToEnd.
	''' </summary>
	Declare Function CSVToStart Lib "ProEasy.DLL" (ByVal s As String) As Integer
	''' <summary>
	''' The readers take the handle ByRef, so the DLL can update the caller's handle variable on
	''' each call; pass the same variable every time so that any update carries over to the next
	''' read.
	''' </summary>
	Declare Function CSVToShort Lib "ProEasy.DLL" (ByRef phCsv As Integer, ByRef i As Short) As Integer
	Declare Function CSVToLong Lib "ProEasy.DLL" (ByRef phCsv As Integer, ByRef l As Integer) As Integer
	Declare Function CSVToDouble Lib "ProEasy.DLL" (ByRef phCsv As Integer, ByRef db As Double) As Integer
	''' <summary>
	''' The parsed text comes back as an ANSI BSTR, which is converted into a managed String in s.
	''' </summary>
	Declare Function CSVToStr Lib "ProEasy.DLL" (ByRef phCsv As Integer, <[In](), Out(), MarshalAs(UnmanagedType.AnsiBStr)> ByRef s As String) As Integer
	''' <summary>
	''' Unlike the readers, this call takes the handle by value.
	''' </summary>
	Declare Function CSVToEnd Lib "ProEasy.DLL" (ByVal hCsv As Integer) As Integer

	'文字列を各種類のデータに変換する（文字列データの先頭には、EasyのAppKind定数が入っている必要がある
	Declare Function _StrDataToVariant Lib "ProEasy.DLL" Alias "StrDataToVariant" (ByVal sData As String, ByVal wAppKind As Short, ByVal wDataCount As Short, ByVal vCvtData As IntPtr, ByRef wCvtDataCount As Short) As Integer
	''' <summary>
	''' Passes an empty VARIANT for the DLL to fill from sData and copies it out with GetObject
	''' before Free. The count the DLL reports in wCvtDataCount reaches the caller through the ByRef
	''' parameter, and the DLL's status is returned.
	''' </summary>
	Public Function StrDataToVariant(ByVal sData As String, ByVal wAppKind As Short, ByVal wDataCount As Short, ByRef vCvtData As Object, ByRef wCvtDataCount As Short) As Integer
		Dim lResult As Integer
		Dim objCvtData As ProEasy.MarshalVariant
		objCvtData = New ProEasy.MarshalVariant()
		lResult = _StrDataToVariant(sData, wAppKind, wDataCount, objCvtData.GetVariantPtr, wCvtDataCount)
		vCvtData = objCvtData.GetObject()
		objCvtData.Free()
		Return lResult
	End Function
	''' <summary>
	''' Takes the handle by value and returns an Integer that the caller can test between CSVTo
	''' reads.
	''' </summary>
	Declare Function IsCSVEnd Lib "ProEasy.DLL" (ByVal hCsv As Integer) As Integer

	'ＣＦカードが差し込まれているか？
	Declare Function EasyIsCFCard Lib "ProEasy.DLL" (ByVal sNodeName As String) As Integer
	''' <summary>
	''' This is the M form of EasyIsCFCard, with hProServer passed first.
	''' </summary>
	Declare Function EasyIsCFCardM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal sNodeName As String) As Integer

	'ProEasyでもっとも時間で待つ時間をmmSecで指定してください
	'但し、通信待ち機能にてにて通信待ち中の場合はその限りではありません
	Declare Function _GetNodeProperty Lib "ProEasy.DLL" Alias "GetNodeProperty" (ByVal sNodeName As String, ByVal dwTimeLimit As Integer, <[In](), Out()> ByVal dwGPType() As Byte, <[In](), Out()> ByVal SystemVersion() As Byte, <[In](), Out()> ByVal ComVersion() As Byte, <[In](), Out()> ByVal ECOMVersion() As Byte) As Integer

	''' <summary>
	''' Each of the four texts comes through its own 32-byte buffer (upper bound 31), decoded in
	''' full, so every output string carries NUL characters after the DLL's text. The ByRef String
	''' parameters are only assigned, never read, so their incoming values do not matter, and
	''' dwTimeLimit is passed through unchanged.
	''' </summary>
	Public Function GetNodeProperty(ByVal sNodeName As String, ByVal dwTimeLimit As Integer, ByRef dwGPType As String, ByRef SystemVersion As String, ByRef ComVersion As String, ByRef ECOMVersion As String) As Integer
		Dim dwGPType_out(31) As Byte
		Dim SystemVersion_out(31) As Byte
		Dim ComVersion_out(31) As Byte
		Dim ECOMVersion_out(31) As Byte

		' The four buffers are marked In and Out, so what the DLL writes is copied back into them
		' before they are decoded.
		Dim lResult As Integer = _GetNodeProperty(sNodeName, dwTimeLimit, dwGPType_out, SystemVersion_out, ComVersion_out, ECOMVersion_out)
		dwGPType = System.Text.Encoding.Default.GetString(dwGPType_out)
		SystemVersion = System.Text.Encoding.Default.GetString(SystemVersion_out)
		ComVersion = System.Text.Encoding.Default.GetString(ComVersion_out)
		ECOMVersion = System.Text.Encoding.Default.GetString(ECOMVersion_out)
		Return lResult
	End Function
	Declare Function _GetNodePropertyM Lib "ProEasy.DLL" Alias "GetNodePropertyM" (ByVal hProServer As Integer, ByVal sNodeName As String, ByVal dwTimeLimit As Integer, <[In](), Out()> ByVal dwGPType() As Byte, <[In](), Out()> ByVal SystemVersion() As Byte, <[In](), Out()> ByVal ComVersion() As Byte, <[In](), Out()> ByVal ECOMVersion() As Byte) As Integer

	''' <summary>
	''' Identical to GetNodeProperty, except that hProServer is passed first to the GetNodePropertyM
	''' entry point.
	''' </summary>
	Public Function GetNodePropertyM(ByVal hProServer As Integer, ByVal sNodeName As String, ByVal dwTimeLimit As Integer, ByRef dwGPType As String, ByRef SystemVersion As String, ByRef ComVersion As String, ByRef ECOMVersion As String) As Integer
		Dim dwGPType_out(31) As Byte
		Dim SystemVersion_out(31) As Byte
		Dim ComVersion_out(31) As Byte
		Dim ECOMVersion_out(31) As Byte

		Dim lResult As Integer = _GetNodePropertyM(hProServer, sNodeName, dwTimeLimit, dwGPType_out, SystemVersion_out, ComVersion_out, ECOMVersion_out)
		dwGPType = System.Text.Encoding.Default.GetString(dwGPType_out)
		SystemVersion = System.Text.Encoding.Default.GetString(SystemVersion_out)
		ComVersion = System.Text.Encoding.Default.GetString(ComVersion_out)
		ECOMVersion = System.Text.Encoding.Default.GetString(ECOMVersion_out)
		Return lResult
	End Function

	'タイムバー関連
	Declare Function EasyCreateTimeBar Lib "ProEasy.DLL" (ByRef ohTimeBar As Integer, ByRef odwErrorCode As Integer, ByVal sDataBaseFileName As String, ByVal hParentWnd As Integer, ByVal dwDlgStyle As Integer, ByVal dwWM_USER As Integer) As Integer			'タイムバーオブジェクトを作成する
	''' <summary>
	''' hTimeBar in this group has the same Integer type that EasyCreateTimeBar writes into its
	''' ByRef ohTimeBar; EasyCreateTimeBar also reports an error code through odwErrorCode.
	''' </summary>
	Declare Function EasyShowTimeBar Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByVal dwCmdShow As Integer) As Integer												'タイムバーダイアログを表示する
	Declare Function EasyGetTimeBarWindowHandle Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																	'タイムバー関連のウィンドウのハンドルを得る
	Declare Function EasyLinkTimeBar Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																			'タイムバーのリンクを行う（ProEasyのPollingの制御を受ける）
	''' <summary>
	''' Link and unlink each come in a plain form and an M form that takes hProServer before
	''' hTimeBar.
	''' </summary>
	Declare Function EasyLinkTimeBarM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal hTimeBar As Integer) As Integer													'Multi server 用リンク
	Declare Function EasyUnlinkTimeBar Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																			'タイムバーのリンク解除をする
	Declare Function EasyUnlinkTimeBarM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal hTimeBar As Integer) As Integer												'Multi server 用リンク解除
	Declare Function EasyDestroyTimeBar Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																			'タイムバーオブジェクトを消す
	''' <summary>
	''' The four times come back as Integers through ByRef arguments; EasyGetTimeBarRangeVariant
	''' below receives four VARIANTs instead.
	''' </summary>
	Declare Function EasyGetTimeBarRange Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByRef odwStartTime As Integer, ByRef odwEndTime As Integer, ByRef odwLeftTime As Integer, ByRef odwRightTime As Integer) As Integer								'タイムバーの表示範囲の時間を得る
	Declare Function _EasyGetTimeBarRangeVariant Lib "ProEasy.DLL" Alias "EasyGetTimeBarRangeVariant" (ByVal hTimeBar As Integer, ByVal ovarStartTime As IntPtr, ByVal ovarEndTime As IntPtr, ByVal ovarLeftTime As IntPtr, ByVal ovarRightTime As IntPtr) As Integer
	''' <summary>
	''' Creates four empty VARIANTs, lets the DLL fill each one through its pointer, and converts
	''' all four into managed objects before freeing any of them, so no value is read after release.
	''' </summary>
	Public Function EasyGetTimeBarRangeVariant(ByVal hTimeBar As Integer, ByRef ovarStartTime As Object, ByRef ovarEndTime As Object, ByRef ovarLeftTime As Object, ByRef ovarRightTime As Object) As Integer
		Dim lResult As Integer
		Dim objStartTime As ProEasy.MarshalVariant
		Dim objEndTime As ProEasy.MarshalVariant
		Dim objLeftTime As ProEasy.MarshalVariant
		Dim objRightTime As ProEasy.MarshalVariant
		objStartTime = New ProEasy.MarshalVariant()
		objEndTime = New ProEasy.MarshalVariant()
		objLeftTime = New ProEasy.MarshalVariant()
		objRightTime = New ProEasy.MarshalVariant()
		lResult = _EasyGetTimeBarRangeVariant(hTimeBar, objStartTime.GetVariantPtr, objEndTime.GetVariantPtr, objLeftTime.GetVariantPtr, objRightTime.GetVariantPtr)
		ovarStartTime = objStartTime.GetObject()
		ovarEndTime = objEndTime.GetObject()
		ovarLeftTime = objLeftTime.GetObject()
		ovarRightTime = objRightTime.GetObject()
		' The Free calls come only after all four GetObject calls, and each instance is freed
		' once.
		objStartTime.Free()
		objEndTime.Free()
		objLeftTime.Free()
		objRightTime.Free()
		Return lResult
	End Function
	Declare Function EasyBackwardConfirmation Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByVal dwAutoModeFlag As Integer, ByVal dwTime As Integer) As Integer											'時間的に戻る処理をする
	Declare Function EasyLockTimeBar Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																			'タイムバーダイアログ上の操作を受け付けない状態にする
	Declare Function EasyUnlockTimeBar Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																			'タイムバーダイアログ上の操作を受け付け可能にする
	Declare Function EasyDispDataBaseStatusDialog Lib "ProEasy.DLL" () As Integer																										'データベース状態ダイアログを表示する
	Declare Function EasyChangeTimeBarDataBase Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByVal sDataBaseFileName As String) As Integer										'タイムバーで使用するデータファイルを変更する（タイムバーのDataBase データあり)
	Declare Function EasyTimeBarTestPolling Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																	'Testサンプリングの実行
	Declare Function EasyTimeBarOneTimePolling Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																	'One Time Pollingの実行
	Declare Function EasyTimeBarPollingStart Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																	'データベースの開始
	Declare Function EasyTimeBarPollingStop Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																	'データベースの停止
	Declare Function EasyGetTimeBarPollingStatus Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByRef odwDBStatus As Integer) As Integer												'タイムバーのリンク対象であるDataBaseの状態を得る
	''' <summary>
	''' This is the raw form; EasyGetDatabaseName below supplies the buffer.
	''' </summary>
	Declare Function _EasyGetDatabaseName Lib "ProEasy.DLL" Alias "EasyGetDatabaseName" (ByVal hTimeBar As Integer, <[In](), Out()> ByVal oDatabaseName() As Byte) As Integer

	''' <summary>
	''' Uses a 256-byte buffer (upper bound 255), decoded in full, so oDatabaseName keeps NUL
	''' characters after the name.
	''' </summary>
	Public Function EasyGetDatabaseName(ByVal hTimeBar As Integer, ByRef oDatabaseName As String) As Integer
		Dim lResult As Integer
		Dim bytData(255) As Byte
		lResult = _EasyGetDatabaseName(hTimeBar, bytData)
		oDatabaseName = System.Text.Encoding.Default.GetString(bytData)
		Return lResult
	End Function
	Declare Function EasySetTimeBarPositionNow Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																'タイムバー時間が参照している時間が"現在"になる
	''' <summary>
	''' The same position can be given as an Integer here or, through the Variant form below, as a
	''' VARIANT.
	''' </summary>
	Declare Function EasySetTimeBarPositionTime Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByVal dwPosTime As Integer) As Integer									'タイムバーの参照している時間を指定された時間にする
	Declare Function _EasySetTimeBarPositionTimeVariant Lib "ProEasy.DLL" Alias "EasySetTimeBarPositionTimeVariant" (ByVal hTimeBar As Integer, ByVal varPosTime As IntPtr) As Integer							'タイムバーの参照している時間を指定された時間にする
	''' <summary>
	''' Packs varPosTime into a VARIANT, passes its pointer to the DLL and frees it after the call;
	''' the DLL's status is returned.
	''' </summary>
	Public Function EasySetTimeBarPositionTimeVariant(ByVal hTimeBar As Integer, ByVal varPosTime As Object) As Integer
		Dim lResult As Integer
		Dim objPosTime As ProEasy.MarshalVariant
		objPosTime = New ProEasy.MarshalVariant(varPosTime)
		lResult = _EasySetTimeBarPositionTimeVariant(hTimeBar, objPosTime.GetVariantPtr)
		varPosTime = objPosTime.GetObject()
		objPosTime.Free()
		Return lResult
	End Function
	Declare Function EasySetTimeBarPositionIndex Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByVal dwFileNo As Integer, ByVal dwIndex As Integer) As Integer				'タイムバー参照位置がDataBase上でのインデックスで指定された位置になる Indexの意味は取り編成機能を使用したときの「ファイリングデータナンバー」又は トレンドデータのData位置
	Declare Function EasySetTimeBarPositionLastRead Lib "ProEasy.DLL" (ByVal hTimeBar As Integer) As Integer																'タイムバー参照位置が前回表示位置になる
	Declare Function EasyGetTimeBarPositionStatus Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByRef odwStatus As Integer) As Integer													'タイムバーの表示位置のステータスを得る
	Declare Function EasyGetTimeBarPositionTime Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByRef odwPosTime As Integer) As Integer														'タイムバーの参照している時間を得る
	Declare Function _EasyGetTimeBarPositionTimeVariant Lib "ProEasy.DLL" Alias "EasyGetTimeBarPositionTimeVariant" (ByVal hTimeBar As Integer, ByVal ovarPosTime As IntPtr) As Integer													'タイムバーの参照している時間を得る
	''' <summary>
	''' Passes an empty VARIANT for the DLL to fill and copies it out with GetObject before Free;
	''' ovarPosTime is Nothing if the DLL leaves the VARIANT empty.
	''' </summary>
	Public Function EasyGetTimeBarPositionTimeVariant(ByVal hTimeBar As Integer, ByRef ovarPosTime As Object) As Integer
		Dim lResult As Integer
		Dim objPosTime As ProEasy.MarshalVariant
		objPosTime = New ProEasy.MarshalVariant()
		lResult = _EasyGetTimeBarPositionTimeVariant(hTimeBar, objPosTime.GetVariantPtr)
		ovarPosTime = objPosTime.GetObject()
		objPosTime.Free()
		Return lResult
	End Function
	Declare Function EasyGetTimeBarPositionIndex Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByRef odwFileNo As Integer, ByRef odwIndex As Integer) As Integer				'タイムバー参照位置を得る（データベースファイル番号とIndexを返す）
	Declare Function EasyGetTimeBarMaxFileNo Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByRef odwMaxFileNo As Integer) As Integer											'タイムバーで参照可能なデータベースファイルの最大ファイルNoを得る
	Declare Function EasyGetTimeBarMaxIndex Lib "ProEasy.DLL" (ByVal hTimeBar As Integer, ByVal dwFileNo As Integer, ByRef odwIndex As Integer) As Integer					'タイムバーで参照可能な、指定したファイル番号のデータベースの最大NindexNoを得る

	''' <summary>
	''' The plain and M forms each set or get a single mode value; the EASY_TB_WRITE constants are
	''' the values for dwWriteMode.
	''' </summary>
	Declare Function EasySetTimeBarWriteMode Lib "ProEasy.DLL" (ByVal dwWriteMode As Integer) As Integer													'テストサンプリング時、ワンタイムサンプリング時の書き込みモードを設定する
	Declare Function EasySetTimeBarWriteModeM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByVal dwWriteMode As Integer) As Integer										'テストサンプリング時、ワンタイムサンプリング時の書き込みモードを設定する
	Declare Function EasyGetTimeBarWriteMode Lib "ProEasy.DLL" (ByRef odwWriteMode As Integer) As Integer												'テストサンプリング時、ワンタイムサンプリング時の書き込みモードを得る
	Declare Function EasyGetTimeBarWriteModeM Lib "ProEasy.DLL" (ByVal hProServer As Integer, ByRef odwWriteMode As Integer) As Integer							'テストサンプリング時、ワンタイムサンプリング時の書き込みモードを得る

	'CF関連
	<StructLayout(LayoutKind.Sequential, Pack:=1)> _
	Structure stEasyDirInfo
		''' <summary>
		''' VBFixedString fixes each String's length for VB file I/O such as FileGet and FilePut,
		''' where one record takes 9 + 4 + 3 + 4 + 9 + 3 = 32 bytes, with dwFileSize as a 4-byte
		''' Integer.
		''' </summary>
		<VBFixedString(9)> Public bFileName As String
		<VBFixedString(4)> Public bExt As String
		<VBFixedString(3)> Public bDummy As String
		Public dwFileSize As Integer
		<VBFixedString(9)> Public bFileTimeStamp As String
		<VBFixedString(3)> Public bDummy2 As String
	End Structure

	''' <summary>
	''' pioCount is ByRef, so the DLL can write a count back into the caller's variable.
	''' </summary>
	Declare Function EasyGetListInCard Lib "ProEasy.DLL" (ByVal sNodeName As String, ByVal sDirectory As String, ByRef pioCount As Integer, ByVal szSaveFileName As String) As Integer
	''' <summary>
	''' podwFileSize is ByRef and receives a size from the DLL; the file number goes in as a Short.
	''' </summary>
	Declare Function EasyFileReadCard Lib "ProEasy.DLL" (ByVal sNodeName As String, ByVal pReadFileType As String, ByVal wReadFileNo As Short, ByVal pWriteFileName As String, ByRef podwFileSize As Integer) As Integer
	Declare Function EasyFileWriteCard Lib "ProEasy.DLL" (ByVal sNodeName As String, ByVal pReadFileName As String, ByVal pWriteFileType As String, ByVal wWriteFileNo As Short) As Integer
	Declare Function EasyGetCfFreeSpace Lib "ProEasy.DLL" (ByVal sNodeName As String, ByRef pioUnallocated As Integer) As Integer				'解放可能クラスタ数

	'時刻関連
	Declare Function EasyGetGPTime Lib "ProEasy.DLL" (ByVal sNodeName As String, ByRef potTime As Integer) As Integer		'GPから時刻を得る	potTime はlocaltime のポインターです
	''' <summary>
	''' This is the raw form; EasyGetGPTimeVariant supplies an empty VARIANT for the DLL to fill.
	''' </summary>
	Declare Function _EasyGetGPTimeVariant Lib "ProEasy.DLL" Alias "EasyGetGPTimeVariant" (ByVal sNodeName As String, ByVal povTime As IntPtr) As Integer
	''' <summary>
	''' Uses the same empty-VARIANT sequence as ReadDeviceVariant: the DLL fills it, GetObject
	''' converts it, and Free releases it.
	''' </summary>
	Public Function EasyGetGPTimeVariant(ByVal sNodeName As String, ByRef povTime As Object) As Integer
		Dim lResult As Integer
		Dim objPovTime As ProEasy.MarshalVariant
		objPovTime = New ProEasy.MarshalVariant()
		lResult = _EasyGetGPTimeVariant(sNodeName, objPovTime.GetVariantPtr)
		povTime = objPovTime.GetObject()
		objPovTime.Free()
		Return lResult
	End Function
	Declare Function _EasyGetGPTimeString Lib "ProEasy.DLL" Alias "EasyGetGPTimeString" (ByVal sNodeName As String, ByVal pFormat As String, <[In](), Out()> ByVal posTime() As Byte) As Integer
	''' <summary>
	''' Passes pFormat through unchanged and decodes a 256-byte buffer (upper bound 255) in full, so
	''' posTime carries NUL characters after the formatted text.
	''' </summary>
	Public Function EasyGetGPTimeString(ByVal sNodeName As String, ByVal pFormat As String, ByRef posTime As String) As Integer
		Dim lResult As Integer
		Dim bytPosTime(255) As Byte
		lResult = _EasyGetGPTimeString(sNodeName, pFormat, bytPosTime)
		posTime = System.Text.Encoding.Default.GetString(bytPosTime)
		Return lResult
	End Function
	Declare Function _EasyGetGPTimeStringVariant Lib "ProEasy.DLL" Alias "EasyGetGPTimeStringVariant" (ByVal sNodeName As String, ByVal pFormat As String, ByVal povTime As IntPtr) As Integer
	''' <summary>
	''' Works like EasyGetGPTimeString but receives the result through an empty VARIANT that
	''' GetObject converts before Free, so no managed buffer size is set here.
	''' </summary>
	Public Function EasyGetGPTimeStringVariant(ByVal sNodeName As String, ByVal pFormat As String, ByRef povTime As Object) As Integer
		Dim lResult As Integer
		Dim objPosTime As ProEasy.MarshalVariant
		objPosTime = New ProEasy.MarshalVariant()
		lResult = _EasyGetGPTimeStringVariant(sNodeName, pFormat, objPosTime.GetVariantPtr)
		povTime = objPosTime.GetObject()
		objPosTime.Free()
		Return lResult
	End Function

End Module
