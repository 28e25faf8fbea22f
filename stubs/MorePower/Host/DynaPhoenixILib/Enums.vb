' Stands in for the host's DynaPhoenixILib type library: the edition enumerations MorePower reads.
Public Enum PhoenixEditionEnum
    phxStartupEdition = 1
    phxBaseEdition = 2
    phxDeluxeEdition = 3
    phxGoldEdition = 4
    phOfficeEdition = 5
    neDynaMoney = 6
End Enum

Public Enum PhoenixEditionOverrideEnum
    phxNoEditionOverride = 0
    phxStartupEditionOverride
    phxBaseEditionOverride
    phxDeluxeEditionOverride
    phxGoldEditionOverride
    phxPlatinumEditionOverride
    phxEnterpriseSQLEditionOverride
End Enum

Public Enum PhoenixSpecializedEditionEnum
    phxNoSpecializedEdition = 0
End Enum
