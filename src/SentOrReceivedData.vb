Imports System.Net.Sockets
''' <summary>
''' The SentOrReceivedData structure holds the bytes of a packet
''' that is sent or received over the network.
''' </summary>
Public Structure SentOrReceivedData
    ''' <summary>
    ''' Defaults to Nothing; copies of this structure share one array.
    ''' </summary>
    Public ActualBytes() As Byte
End Structure
