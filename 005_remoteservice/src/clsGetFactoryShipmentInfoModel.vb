''' <summary>
''' Adds board number, serial number and three download URL strings, all empty by default, to the
''' credential base; this serialNo is separate from the one in clsBaseModel.
''' </summary>
Public Class clsGetFactoryShipmentInfoModel : Inherits clsBaseSubstrateReplaceModel
  ''' <summary>B：基盤番号</summary>
  Public Property substrateNo As String = ""
  ''' <summary>B：基盤に対する固有の番号</summary>
  Public Property serialNo As String = ""
  ''' <summary>B：OSファイル(bin)</summary>
  Public Property splicerBinUrl As String = ""
  ''' <summary>B：systemdata.bin(通常ファイル)</summary>
  Public Property systemDataBinUrl As String = ""
  ''' <summary>B：gunyuu_system_dict.bin</summary>
  Public Property languageBinUrl As String = ""

End Class
