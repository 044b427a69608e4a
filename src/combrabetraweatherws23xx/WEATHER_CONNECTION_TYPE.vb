''' <summary>
''' Link kinds for TransmitterToStationConnectionType in WEATHER_STATION_STATUS, numbered zero to
''' three.
''' </summary>
Public Enum WEATHER_CONNECTION_TYPE As Short
    CONNECTION_TYPE_CABLE = 0

    CONNECTION_TYPE_WIRELESS = 1

    CONNECTION_TYPE_NOT_CONNECTED = 2

    CONNECTION_TYPE_UNKNOWN = 3
End Enum
