Public Module modObfuscationUtil

    ''' <summary>
    ''' クラス名難読化関数
    ''' </summary>
    ''' <param name="val">変更対象クラス名</param>
    ''' <param name="assemblyName">アセンブリ名</param>
    Public Function obfuscationClassName(ByVal val As String, ByVal assemblyName As String) As String

        ' An empty result is how the lookup reports "not in the table", so only unknown names fall
        ' through to the shortened form. A shortened form never begins with an ASCII capital
        ' letter, so it cannot equal one of the table's codes. val must not be Nothing: the lookup
        ' treats it as empty, and shorteningClassName then calls instance methods on it.
        Dim id As String = convertClassNameToId(val, assemblyName)
        ' convertClassNameToId starts from "" and only ever assigns non-empty literals, so its
        ' result is never Nothing. This test is therefore true exactly when the assembly and class
        ' pair has no table entry.
        If (id = "") Then
            ' For example, clsRemoteControlLogic is not in the serial_com table, so under
            ' serial_com it falls through to here and comes back as "c remote control l". Under
            ' MainteApp the same name is found in the table and gives M07.
            id = shorteningClassName(val)
        End If
        ' Empty val gives an empty result, because the shortening loop has no characters to work
        ' on.
        Return id

    End Function


    ''' <summary>
    ''' メンテアプリ対象クラス名判定関数
    ''' </summary>
    ''' <param name="val">判定対象クラス名</param>
    ''' <param name="assemblyName">アセンブリ名</param>
    ''' <returns>メンテアプリのクラス名 true:メンテアプリのクラス false:メンテアプリのクラスではない</returns>
    Public Function isMainteAppClassName(ByVal val As String, ByVal assemblyName As String) As Boolean

        ' Starting at False means every path that finds no code returns False without another
        ' branch. That includes an empty or Nothing val and an unknown assembly name.
        Dim retBool As Boolean = False
        ' Returns True for any name in the table of the given assembly, whichever assembly that
        ' is, not only the MainteApp tables. An assemblyName missing from the table gives False
        ' for every class.
        Dim id As String = convertClassNameToId(val, assemblyName)
        ' A non-empty id can only be a table code. For example, ("frmSplash", "MainteApp") gives
        ' M20 and True, while ("frmSplash", "SubstrateApp") gives "" and False, because that table
        ' has no frmSplash entry.
        If (id <> "") Then
            retBool = True
        End If
        Return retBool

    End Function


    ''' <summary>
    ''' クラス名変換関数
    ''' </summary>
    ''' <param name="val">変更対象クラス名</param>
    ''' <param name="assemblyName">アセンブリ名</param>
    Private Function convertClassNameToId(ByVal val As String, ByVal assemblyName As String) As String

        ' "" is the not-found value that both public callers test for, so a table entry must never
        ' map to "".
        Dim name As String = ""

        ' VB string equality treats Nothing as "", so a Nothing or empty val skips every branch
        ' and returns "".
        If (val <> "") Then
            ' A code is chosen by assembly and class name together. The same class name gets
            ' different codes in different assemblies, e.g. clsComFusionSplicer is CM01 under
            ' common and CS07 under com_service. Within one branch the first matching name decides
            ' the code.
            If (assemblyName = "ChangeSplicerAlvariaFile") Then
                ' ChangeSplicerAlvariaFileのクラス
                If (val = "modBillion") Then
                    ' modBillion is listed in four tables with four different codes: F01 here, D01
                    ' under DriverSetupApp, M01 under MainteApp and C01 under serial_com.
                    name = "F01"
                End If
            ElseIf (assemblyName = "common") Then
                ' commonのクラス
                If (val = "clsComFusionSplicer") Then
                    ' Each table uses its own code letters: F, CM, CS, D, M, RS, C and S. A C code
                    ' has a digit as its second character, so it cannot clash with a CM or CS
                    ' code. Checked entry by entry, no two entries share a code, even across
                    ' assemblies.
                    name = "CM01"
                ElseIf (val = "clsImageUtil") Then
                    name = "CM02"
                ElseIf (val = "clsLogWriter") Then
                    name = "CM03"
                ElseIf (val = "modBinaryUtil") Then
                    name = "CM04"
                ElseIf (val = "modCommonConstants") Then
                    name = "CM05"
                ElseIf (val = "modIniFile") Then
                    name = "CM06"
                ElseIf (val = "modObfuscationUtil") Then
                    name = "CM07"
                ElseIf (val = "modUtil") Then
                    name = "CM08"
                End If
            ElseIf (assemblyName = "com_service") Then
                ' com_serviceのクラス
                If (val = "clsAbstractBaseInfo") Then
                    ' Six names in this table also appear under other assemblies with other codes.
                    ' For example, clsCommandSend is CS17 here and C06 under serial_com, and
                    ' clsCommandBase is CS10 here and C02 under serial_com.
                    name = "CS01"
                ElseIf (val = "clsCmdReqInfo") Then
                    name = "CS02"
                ElseIf (val = "clsCmdResInfo") Then
                    name = "CS03"
                ElseIf (val = "clsInspectABinInfo") Then
                    name = "CS04"
                ElseIf (val = "clsTextDataInfo") Then
                    name = "CS05"
                ElseIf (val = "clsApiSerialPort") Then
                    name = "CS06"
                ElseIf (val = "clsComFusionSplicer") Then
                    name = "CS07"
                ElseIf (val = "modComServiceConstants") Then
                    name = "CS08"
                ElseIf (val = "clsBaseCommand") Then
                    name = "CS09"
                ElseIf (val = "clsCommandBase") Then
                    name = "CS10"
                ElseIf (val = "clsCommandFactory") Then
                    name = "CS11"
                ElseIf (val = "clsCommandGeneric") Then
                    name = "CS12"
                ElseIf (val = "clsCommandGenericDirect") Then
                    name = "CS13"
                ElseIf (val = "clsCommandReceive") Then
                    name = "CS14"
                ElseIf (val = "clsCommandRecvMultipleText") Then
                    name = "CS15"
                ElseIf (val = "clsCommandRecvText") Then
                    name = "CS16"
                ElseIf (val = "clsCommandSend") Then
                    name = "CS17"
                ElseIf (val = "clsInspectABinCommand") Then
                    name = "CS18"
                ElseIf (val = "clsAnalyzeBinaryForInspect") Then
                    name = "CS19"
                ElseIf (val = "clsAnalyzeBinaryForSencorBin") Then
                    name = "CS20"
                ElseIf (val = "clsAnalyzeBinaryForSplicedataBin") Then
                    name = "CS21"
                ElseIf (val = "clsAnalyzeBinaryForSplicedataBinMass") Then
                    name = "CS22"
                ElseIf (val = "clsAnalyzeBinaryForSplicerAlvaria") Then
                    name = "CS23"
                ElseIf (val = "clsComServiceLogWriter") Then
                    name = "CS24"
                ElseIf (val = "clsAnalyzeBinaryForSplicedataBinPlus") Then
                    name = "CS25"
                End If
            ElseIf (assemblyName = "DriverSetupApp") Then
                ' DriverSetupAppのクラス
                If (val = "modBillion") Then
                    ' frmConnectionVerification has three codes: D02 here, M16 under MainteApp and
                    ' S04 under SubstrateApp.
                    name = "D01"
                ElseIf (val = "frmConnectionVerification") Then
                    name = "D02"
                ElseIf (val = "clsDriverSetupConstants") Then
                    name = "D03"
                End If
            ElseIf (assemblyName = "MainteApp" OrElse assemblyName = "MainteAppForIXNENOR-S200") Then
                ' MainteAppのクラス
                If (val = "modBillion") Then
                    ' MainteApp and MainteAppForIXNENOR-S200 share this table, so a class gets
                    ' the same M code in either assembly.
                    name = "M01"
                ElseIf (val = "clsCommandSet") Then
                    name = "M02"
                ElseIf (val = "clsCommonLogic") Then
                    name = "M03"
                ElseIf (val = "clsDShowLibLogic") Then
                    name = "M04"
                ElseIf (val = "clsFusionSplicerTypeLogic") Then
                    name = "M05"
                ElseIf (val = "clsLuminanceDataLogic") Then
                    name = "M06"
                ElseIf (val = "clsRemoteControlLogic") Then
                    name = "M07"
                ElseIf (val = "clsSpliceDataLogic") Then
                    name = "M08"
                ElseIf (val = "clsStartupAuthLogic") Then
                    name = "M09"
                ElseIf (val = "frmAbout") Then
                    name = "M10"
                ElseIf (val = "frmAddHeaterProgram") Then
                    name = "M11"
                ElseIf (val = "frmAddSpliceProgram") Then
                    name = "M12"
                ElseIf (val = "frmCameraSnap") Then
                    name = "M13"
                ElseIf (val = "frmConnectionHistoryDetail") Then
                    name = "M14"
                ElseIf (val = "frmConnectionHistoryDetailMass") Then
                    name = "M15"
                ElseIf (val = "frmConnectionVerification") Then
                    name = "M16"
                ElseIf (val = "frmErrorLogDetail") Then
                    name = "M17"
                ElseIf (val = "frmMainteApp") Then
                    name = "M18"
                ElseIf (val = "frmSettings") Then
                    name = "M19"
                ElseIf (val = "frmSplash") Then
                    name = "M20"
                ElseIf (val = "frmTestRemoteService") Then
                    name = "M21"
                ElseIf (val = "uctApplication") Then
                    name = "M22"
                ElseIf (val = "uctBase") Then
                    name = "M23"
                ElseIf (val = "uctConnectionHistory") Then
                    name = "M24"
                ElseIf (val = "uctConnectionVerificationChecking") Then
                    name = "M25"
                ElseIf (val = "uctConnectionVerificationRetry") Then
                    name = "M26"
                ElseIf (val = "uctConnectionVerificationStart") Then
                    name = "M27"
                ElseIf (val = "uctErrorLog") Then
                    name = "M28"
                ElseIf (val = "uctHardware") Then
                    name = "M29"
                ElseIf (val = "uctImageHistory") Then
                    name = "M30"
                ElseIf (val = "uctMaintenance") Then
                    name = "M31"
                ElseIf (val = "uctMonitorRemote") Then
                    name = "M32"
                ElseIf (val = "uctOperation") Then
                    name = "M33"
                ElseIf (val = "uctSoftwareUpdate") Then
                    name = "M34"
                ElseIf (val = "uctSplicerSettings") Then
                    name = "M35"
                ElseIf (val = "clsComServiceHelper") Then
                    name = "M36"
                ElseIf (val = "clsRemoteServiceHelper") Then
                    name = "M37"
                ElseIf (val = "clsSettingInfoAccessHelper") Then
                    name = "M38"
                ElseIf (val = "clsCustomActionInstaller") Then
                    name = "M39"
                ElseIf (val = "clsSettingInfo") Then
                    name = "M41"
                ElseIf (val = "modMainteAppConstants") Then
                    name = "M42"
                ElseIf (val = "frmAddSpliceProgramPlus") Then
                    name = "M43"
                ElseIf (val = "frmConnectionHistoryDetailPlus") Then
                    name = "M44"
                ElseIf (val = "frmConnectionHistoryDetailZ1CPlus") Then
                    name = "M45"
                ElseIf (val = "uctSplicerSettings_T72") Then
                    name = "M46"
                ElseIf (val = "uctImageHistory_T72") Then
                    name = "M47"
                ElseIf (val = "frmAddHeaterProgramT72") Then
                    name = "M48"
                ElseIf (val = "frmAddSpliceProgramT72") Then
                    name = "M49"
                ElseIf (val = "clsRemoteControlLogic_T72") Then
                    name = "M50"
                ElseIf (val = "clsBackupFirmFile") Then
                    name = "M51"
                ElseIf (val = "uctSplicerSettings_Z2C") Then
                    name = "M52"
                ElseIf (val = "uctImageHistory_Z2C") Then
                    name = "M53"
                ElseIf (val = "frmAddHeaterProgramZ2C") Then
                    name = "M54"
                ElseIf (val = "frmAddSpliceProgramZ2C") Then
                    name = "M55"
                ElseIf (val = "modSplicerSettingsConstants") Then
                    name = "M56"
                ElseIf (val = "uctSplicerSettings_SettingCopy") Then
                    name = "M57"
                ElseIf (val = "frmAddHeaterProgramT72") Then
                    name = "M58"
                ElseIf (val = "frmAddHeaterProgramZ2C") Then
                    name = "M59"
                ElseIf (val = "frmAddSpliceProgramT72") Then
                    name = "M60"
                ElseIf (val = "frmAddSpliceProgramZ2C") Then
                    name = "M61"
                ElseIf (val = "frmConnectionHistoryDetailImage_T72") Then
                    name = "M62"
                ElseIf (val = "frmConnectionHistoryDetailImage_Z2C") Then
                    name = "M63"
                ElseIf (val = "frmConnectionHistoryDetail_T72_Z2C") Then
                    name = "M64"
                ElseIf (val = "uctConnectionHistory_T72_Z2C") Then
                    name = "M65"
                ElseIf val = "uctImageHistory_T72M" Then
                    name = "M66"
                ElseIf val = "uctSplicerSettings_T72M" Then
                    name = "M67"
                ElseIf val = "frmConnectionHistoryDetail_T72M" Then
                    name = "M68"
                ElseIf val = "frmConnectionHistoryDetailImage_T72M" Then
                    name = "M69"
                ElseIf val = "frmAddProgram" Then
                    name = "M70"
                ElseIf val = "clsSpliceProgramPlusInfo" Then
                    name = "M71"
                ElseIf val = "frmDownload" Then
                    name = "M72"
                ElseIf val = "uctSplicerSettings_T502S" Then
                    name = "M73"
                End If
            ElseIf (assemblyName = "remote_service") Then
                ' remote_serviceのクラス
                If (val = "clsBaseModel") Then
                    ' None of the remote_service names appears in any other table. Under any other
                    ' assembly they all fall through to the shortened form. For example,
                    ' clsBaseModel becomes "c base m".
                    name = "RS01"
                ElseIf (val = "clsBaseSubstrateReplaceModel") Then
                    name = "RS02"
                ElseIf (val = "clsClientCaptureModel") Then
                    name = "RS03"
                ElseIf (val = "clsClientInfoMessageModel") Then
                    name = "RS04"
                ElseIf (val = "clsClientInfoModel") Then
                    name = "RS05"
                ElseIf (val = "clsClientInfoPopupMessageModel") Then
                    name = "RS06"
                ElseIf (val = "clsFirmwareUpdateStatusModel") Then
                    name = "RS07"
                ElseIf (val = "clsGetFactoryShipmentInfoModel") Then
                    name = "RS08"
                ElseIf (val = "clsGetFirmwareUpdateModel") Then
                    name = "RS09"
                ElseIf (val = "clsGetFusionSplicerTypeFileModel") Then
                    name = "RS10"
                ElseIf (val = "clsGetMaintenanceApplicationModel") Then
                    name = "RS11"
                ElseIf (val = "clsGetRemoteControlStatusModel") Then
                    name = "RS12"
                ElseIf (val = "clsLuminanceDataRegistModel") Then
                    name = "RS13"
                ElseIf (val = "clsMaintenanceStatusModel") Then
                    name = "RS14"
                ElseIf (val = "clsOperatorLoginModel") Then
                    name = "RS15"
                ElseIf (val = "clsProductInfoUpdateModel") Then
                    name = "RS16"
                ElseIf (val = "clsRemoteControlModel") Then
                    name = "RS17"
                ElseIf (val = "clsSerialLoginModel") Then
                    name = "RS18"
                ElseIf (val = "clsSubstrateReplaceInfoRegistModel") Then
                    name = "RS19"
                ElseIf (val = "clsUserRegistModel") Then
                    name = "RS20"
                ElseIf (val = "clsAbstractBaseService") Then
                    name = "RS21"
                ElseIf (val = "clsAbstractBaseSubstrateReplaceService") Then
                    name = "RS22"
                ElseIf (val = "clsClientCaptureService") Then
                    name = "RS23"
                ElseIf (val = "clsClientInfoMessageService") Then
                    name = "RS24"
                ElseIf (val = "clsClientInfoPopupMessageService") Then
                    name = "RS25"
                ElseIf (val = "clsClientInfoService") Then
                    name = "RS26"
                ElseIf (val = "clsFirmwareUpdateStatusService") Then
                    name = "RS27"
                ElseIf (val = "clsGetFactoryShipmentInfoService") Then
                    name = "RS28"
                ElseIf (val = "clsGetFirmwareUpdateService") Then
                    name = "RS29"
                ElseIf (val = "clsGetFusionSplicerTypeFileService") Then
                    name = "RS30"
                ElseIf (val = "clsGetMaintenanceApplicationService") Then
                    name = "RS31"
                ElseIf (val = "clsGetRemoteControlStatusService") Then
                    name = "RS32"
                ElseIf (val = "clsLuminanceDataRegistService") Then
                    name = "RS33"
                ElseIf (val = "clsMaintenanceStatusService") Then
                    name = "RS34"
                ElseIf (val = "clsOperatorLoginService") Then
                    name = "RS35"
                ElseIf (val = "clsProductInfoUpdateService") Then
                    name = "RS36"
                ElseIf (val = "clsRemoteControlService") Then
                    name = "RS37"
                ElseIf (val = "clsSerialLoginService") Then
                    name = "RS38"
                ElseIf (val = "clsSubstrateReplaceInfoRegistService") Then
                    name = "RS39"
                ElseIf (val = "clsHttp") Then
                    name = "RS40"
                ElseIf (val = "clsRemoteServiceLogWriter") Then
                    name = "RS41"
                ElseIf (val = "modHttpFileDownload") Then
                    name = "RS42"
                ElseIf (val = "modRemoteServiceConstants") Then
                    name = "RS43"
                ElseIf (val = "clsGetServerDateTime") Then
                    name = "RS44"
                ElseIf (val = "clsGetSpliceDataFiberDataUpdateService") Then
                    name = "RS45"
                ElseIf (val = "clsGetSpliceDataFiberDataUpdateModel") Then
                    name = "RS46"
                End If
            ElseIf (assemblyName = "serial_com") Then
                ' serial_comのクラス
                If (val = "modBillion") Then
                    ' modConstants appears only in this table. Under any other assembly it is
                    ' shortened to "m constants", because mod is removed and no suffix matches.
                    name = "C01"
                ElseIf (val = "clsCommandBase") Then
                    name = "C02"
                ElseIf (val = "clsCommandFactory") Then
                    name = "C03"
                ElseIf (val = "clsCommandGeneric") Then
                    name = "C04"
                ElseIf (val = "clsCommandReceive") Then
                    name = "C05"
                ElseIf (val = "clsCommandSend") Then
                    name = "C06"
                ElseIf (val = "modConstants") Then
                    name = "C07"
                End If
            ElseIf (assemblyName = "SubstrateApp") Then

                ' SubstrateApp classes use S codes. Several names here also appear under MainteApp
                ' with M codes, so the assembly keeps them apart.
                If (val = "clsMain") Then
                    name = "S01"
                ElseIf (val = "clsCommonLogic") Then
                    name = "S02"
                ElseIf (val = "clsEditSplicerBin") Then
                    name = "S03"
                ElseIf (val = "frmConnectionVerification") Then
                    name = "S04"
                ElseIf (val = "frmOperatorLogin") Then
                    name = "S05"
                ElseIf (val = "frmProgress") Then
                    name = "S06"
                ElseIf (val = "frmProxy") Then
                    name = "S07"
                ElseIf (val = "frmSplicerBinEdit") Then
                    name = "S08"
                ElseIf (val = "frmSubstrateApp") Then
                    name = "S09"
                ElseIf (val = "uctConnectionVerificationChecking") Then
                    name = "S10"
                ElseIf (val = "uctConnectionVerificationRetry") Then
                    name = "S11"
                ElseIf (val = "uctConnectionVerificationStart") Then
                    name = "S12"
                ElseIf (val = "clsComServiceHelper") Then
                    name = "S13"
                ElseIf (val = "clsRemoteServiceHelper") Then
                    name = "S14"
                ElseIf (val = "clsSettingInfoAccessHelper") Then
                    name = "S15"
                ElseIf (val = "clsCustomActionInstaller") Then
                    name = "S16"
                ElseIf (val = "clsSettingInfo") Then
                    name = "S17"
                ElseIf (val = "clsSubstrateAppConstants") Then
                    name = "S18"
                ElseIf (val = "clsSubstrateAppException") Then
                    ' Outside this table the name is shortened instead. cls is removed, then
                    ' Exception is removed with no marker, so the result is "c substrate app".
                    name = "S19"
                ElseIf (val = "frmSubstrateApp_s4ct72c") Then
                    name = "S20"
                End If

            End If
        End If

        ' Still "" when the assembly or class name matched no entry.
        Return name

    End Function

    ''' <summary>
    ''' 短縮クラス名変換関数
    ''' </summary>
    ''' <param name="val">変更対象クラス名</param>
    ''' <returns>変更後のクラス名</returns>
    Private Function shorteningClassName(ByVal val As String) As String

        ' Position counter for the splitting loop. It is only ever compared with zero.
        Dim flag As Integer
        ' Receives each character of val2 in turn. The For Each below reuses this existing
        ' variable rather than declaring its own.
        Dim charCheck As Char
        Dim retClassName As String

        ' .NET strings are immutable, so each Remove below builds a new string and val stays as
        ' passed in. val2 carries the name through prefix removal and suffix removal, and finally
        ' holds the assembled result.
        Dim val2 As String = val
        Dim headerClassName As String = ""
        Dim footerClassName As String = ""

        ' Only one prefix is removed, tried in the order cls, mod, uct, frm. The first test that
        ' matches wins, even if a later prefix also occurs. IndexOf finds the text anywhere in the
        ' name, not only at the start, and only its first occurrence is removed.
        If val2.IndexOf("cls") >= 0 Then
            ' The marker keeps its trailing space, so the assembled result reads "c " followed by
            ' the split name. When no prefix text is found, the header stays "" and the result
            ' starts directly with the split name.
            headerClassName = "c "
            ' IndexOf is evaluated a second time for Remove. It gives the same index as the test
            ' above, because val2 has not changed in between. Called with no comparison argument,
            ' String.IndexOf uses the current culture's comparison rules.
            val2 = val2.Remove(val2.IndexOf("cls"), "cls".Length)
        ElseIf val2.IndexOf("mod") >= 0 Then
            headerClassName = "m "
            val2 = val2.Remove(val2.IndexOf("mod"), "mod".Length)
        ElseIf val2.IndexOf("uct") >= 0 Then
            ' uct is tested before frm, so a name that starts with frm but contains uct loses the
            ' inner uct instead. For example, frmProductList becomes "u frm prod list": the uct
            ' inside Product is removed, and frm stays as ordinary lowercase text.
            headerClassName = "u "
            val2 = val2.Remove(val2.IndexOf("uct"), "uct".Length)
        ElseIf val2.IndexOf("frm") >= 0 Then
            ' A plain form name reaches this branch. For example, frmSplash under SubstrateApp is
            ' not in that table and becomes "f splash".
            headerClassName = "f "
            val2 = val2.Remove(val2.IndexOf("frm"), "frm".Length)
        End If

        ' Only one suffix is removed, and the order of these tests decides which. For example,
        ' clsClientInfoModel matches Info before Model, so it becomes "c client model i", not "c
        ' client info m". Exception is removed without adding a marker.
        If val2.IndexOf("Exception") >= 0 Then
            ' Exception is tested first, so it is removed even when Info, Logic or another suffix
            ' word is also present, and that other word stays in the split text. A val of exactly
            ' "Exception" leaves val2 empty, so the whole result is "". That is the same value the
            ' lookup uses for not found.
            footerClassName = ""
            val2 = val2.Remove(val2.IndexOf("Exception"), "Exception".Length)
        ElseIf val2.IndexOf("Info") >= 0 Then
            ' Info is matched anywhere in the name, ahead of every later suffix. For example,
            ' clsSettingInfoAccessHelper outside the MainteApp and SubstrateApp tables becomes "c
            ' setting access helper i". Helper stays as a word because only one suffix is removed.
            footerClassName = " i"
            val2 = val2.Remove(val2.IndexOf("Info"), "Info".Length)
        ElseIf val2.IndexOf("Logic") >= 0 Then
            ' For example, clsCommonLogic under an assembly whose table lacks it becomes "c common
            ' l".
            footerClassName = " l"
            val2 = val2.Remove(val2.IndexOf("Logic"), "Logic".Length)
        ElseIf val2.IndexOf("Helper") >= 0 Then
            ' Helper is tested before Service, so clsRemoteServiceHelper gives "c remote service
            ' h", with Service kept in the split text.
            footerClassName = " h"
            val2 = val2.Remove(val2.IndexOf("Helper"), "Helper".Length)
        ElseIf val2.IndexOf("Model") >= 0 Then
            ' For example, clsBaseModel outside remote_service becomes "c base m".
            footerClassName = " m"
            val2 = val2.Remove(val2.IndexOf("Model"), "Model".Length)
        ElseIf val2.IndexOf("Service") >= 0 Then
            ' Service is the last suffix tried. For example, clsOperatorLoginService becomes "c
            ' operator login s". Login does not match Logic, since its fifth letter differs.
            footerClassName = " s"
            val2 = val2.Remove(val2.IndexOf("Service"), "Service".Length)
        Else
            ' With no known suffix, all of the remaining text goes to the split step. For example,
            ' clsApiSerialPort gives "c api serial port".
            footerClassName = ""
        End If

        ' Each capital letter becomes lowercase, with a space in front unless it is the first
        ' character. Digits, underscores and lowercase letters pass through unchanged. For
        ' example, RemoteControl becomes "remote control".
        Dim retClassNameCenter As String = ""
        ' The counter is reset here, so it marks the start of val2 rather than of the original
        ' name. After a prefix is removed, the capital that followed it gets no leading space. For
        ' example, clsHttp gives "c http", not "c  http".
        flag = 0
        ' Every capital is split off separately, even inside a run of capitals. For example,
        ' clsDShowLibLogic gives "d show lib" in the middle and "c d show lib l" overall.
        For Each charCheck In val2.ToCharArray
            ' Char.IsUpper covers capitals outside ASCII as well. Digits and underscores are not
            ' capitals, so uctSplicerSettings_T72 gives "u splicer settings_ t72", with the space
            ' placed after the underscore.
            If Char.IsUpper(charCheck) = True Then
                ' flag counts every character seen so far, not only capitals, so only the very
                ' first character of the remaining name skips the space.
                If (flag <> 0) Then
                    ' The space goes before the lowered letter, so words are joined by single
                    ' spaces. No space is ever added at the end of the split text.
                    retClassNameCenter = retClassNameCenter & " " & Char.ToLower(charCheck)
                Else
                    retClassNameCenter = retClassNameCenter & Char.ToLower(charCheck)
                End If
            Else
                retClassNameCenter = retClassNameCenter & charCheck
            End If
            flag = flag + 1
        Next

        ' For example, clsRemoteControlLogic gives "c " + "remote control" + " l" = "c remote
        ' control l". A name with no known prefix or suffix is only split and lowercased, e.g.
        ' DataTable becomes "data table".
        val2 = headerClassName & retClassNameCenter & footerClassName

        retClassName = val2

        ' For a non-Nothing val the result is never Nothing. It can be "" when val is empty or
        ' exactly "Exception". It can also be just a marker, as with "cls", which gives "c ".
        Return retClassName

    End Function

End Module
