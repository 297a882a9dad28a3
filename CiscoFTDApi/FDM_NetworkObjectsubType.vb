''' <summary>
''' Subtype for Network Objects in Cisco FTD is Network, Hosts, Fully Qualified DN or Range
''' </summary>
Public Enum FDM_NetworkObjectsubType
    ''' <summary>
    ''' Zero is the enum default, so an unset value reads as HOST.
    ''' </summary>
    HOST = 0
    NETWORK = 1
    FQDN = 2
    RANGE = 3
End Enum
