Option Strict On
Option Explicit On

' 72C系融着機の SP パラメータ番号(SP0/SP1 コマンドの4桁の番号。FMT4 で整形して使う)
' ペアリングの番号は unlockPairingSecurity の 0421(状態)・0422(パスワード状態) に続けてログインID 1～4

''' <summary>T-502S の SP パラメータ番号</summary>
Public Enum T502S_SP_PARAM
    SP_PAIRING_STATUS = 421
    SP_PAIRING_PASS = 422
    SP_PAIRING_LOGIN_ID_1 = 423
    SP_PAIRING_LOGIN_ID_2 = 424
    SP_PAIRING_LOGIN_ID_3 = 425
    SP_PAIRING_LOGIN_ID_4 = 426
End Enum

''' <summary>Z2C+ の SP パラメータ番号</summary>
Public Enum Z2CP_SP_PARAM
    SP_PAIRING_STATUS = 421
    SP_PAIRING_PASS = 422
    SP_PAIRING_LOGIN_ID_1 = 423
    SP_PAIRING_LOGIN_ID_2 = 424
    SP_PAIRING_LOGIN_ID_3 = 425
    SP_PAIRING_LOGIN_ID_4 = 426
End Enum

''' <summary>T-72M の SP パラメータ番号</summary>
Public Enum T72M_SP_PARAM
    SP_PAIRING_STATUS = 421
    SP_PAIRING_PASS = 422
    SP_PAIRING_LOGIN_ID_1 = 423
    SP_PAIRING_LOGIN_ID_2 = 424
    SP_PAIRING_LOGIN_ID_3 = 425
    SP_PAIRING_LOGIN_ID_4 = 426
End Enum

''' <summary>T-72C の SP パラメータ番号</summary>
Public Enum T72_SP_PARAM
    SP_END_SPLICE_PROCESS = 40
    SP_2ND_ARC_WAITING_TIME = 403
    SP_PAIRING_STATUS = 421
    SP_PAIRING_PASS = 422
    SP_PAIRING_LOGIN_ID_1 = 423
    SP_PAIRING_LOGIN_ID_2 = 424
    SP_PAIRING_LOGIN_ID_3 = 425
    SP_PAIRING_LOGIN_ID_4 = 426
End Enum

Partial Module modConstants_Z2C
    ''' <summary>Z2C の SP パラメータ番号</summary>
    Public Enum Z2C_SP_PARAM
        SP_END_SPLICE_PROCESS = 40
        SP_2ND_ARC_WAITING_TIME = 403
        SP_PAIRING_STATUS = 421
        SP_PAIRING_PASS = 422
        SP_PAIRING_LOGIN_ID_1 = 423
        SP_PAIRING_LOGIN_ID_2 = 424
        SP_PAIRING_LOGIN_ID_3 = 425
        SP_PAIRING_LOGIN_ID_4 = 426
    End Enum
End Module
