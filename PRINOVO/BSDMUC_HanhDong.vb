''' <summary>
''' The action and table codes other parts record in DalneRen's action log (the values of
''' DalneRen.LanbeRexEnumConst's SystemActionID and SystemTableID).
''' </summary>
Public Enum BSDMUC_HanhDong
    enmInsert = 1
    enmUpdate = 4
End Enum

Public Class BS_TABLE_INDEX
    ' DATA_FOGuest
    Public Const ConstHoanGuest As Integer = 40
End Class

''' <summary>The IO methods of the guest collection, with the values of BLData60's.</summary>
Public Class BNHEnumSecurty
    Public Enum BNHSecuritydata
        Hotel_DefIODM_SQL_Statement = 0
        Hotel_DefIODM_SQL_SP = 1
    End Enum
End Class
