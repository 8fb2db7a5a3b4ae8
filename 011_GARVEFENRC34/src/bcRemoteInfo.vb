' Wraps one DataRow as typed properties: a host name, five IP text fields, four ports and four
' timeouts, each mapped to the column of the same name. Every getter turns DBNull into a default
' ("" or 0) and converts the stored Object at runtime, which Option Strict Off allows. Every
' setter saves the previous raw column value, writes the new one into the row, then raises a
' per-column change event carrying that old value. The row is reached through mdrSource, which
' like SourceRow is not declared in this class, so it must be in place before any property is
' touched. SetDataSource and GetDataSource do no work themselves; they only raise events for
' outside handlers.
Option Strict Off
Option Explicit On

Imports System.Data

Public Class bcRemoteInfo
                       Inherits MELVANEX.cNStepEntity
                       'Selbsterklärend für einen empfangsbereiten
                       ' Event-Konsumenten
                       Private Event Hostname_Changed(ByVal xOldValue As Object)
                       ''' <summary>
                       ''' Each event receives the column value as it stood before the write, so the
                       ''' argument may be DBNull.Value rather than a string or number; being
                       ''' Private, only code inside this class can handle them.
                       ''' </summary>
                       Private Event Remote_IP_Changed(ByVal xOldValue As Object)
                       Private Event Remote_IP1_Changed(ByVal xOldValue As Object)
                       Private Event Remote_IP2_Changed(ByVal xOldValue As Object)
                       Private Event Remote_IP3_Changed(ByVal xOldValue As Object)
                       Private Event Remote_IP4_Changed(ByVal xOldValue As Object)
                       Private Event Remote_Port1_Changed(ByVal xOldValue As Object)
                       Private Event Remote_Port2_Changed(ByVal xOldValue As Object)
                       Private Event Remote_Port3_Changed(ByVal xOldValue As Object)
                       Private Event Remote_Port4_Changed(ByVal xOldValue As Object)
                       Private Event Timeout1_Changed(ByVal xOldValue As Object)
                       Private Event Timeout2_Changed(ByVal xOldValue As Object)
                       Private Event Timeout3_Changed(ByVal xOldValue As Object)
                       Private Event Timeout4_Changed(ByVal xOldValue As Object)


                 ''' <summary>
                 ''' Binds no row itself, so the properties depend on whatever row the base class
                 ''' already holds in mdrSource.
                 ''' </summary>
                 Public Sub New()
                       MyBase.New()
                 End Sub
                 Public Sub New( ByRef xdr as datarow )
                       MyBase.New()
                       ' Hands the row to SourceRow, while the properties below work through
                       ' mdrSource, so both must end up referring to the same row for the
                       ' properties to reach it.
                       SourceRow=xdr
                 End Sub
                 Public Property Hostname As String
                       Get
                             ' The DBNull check comes first because converting DBNull.Value to
                             ' String throws InvalidCastException; a null column and a stored
                             ' empty string both come back as "", so callers cannot tell them
                             ' apart.
                             If mdrSource.IsNull( "Hostname" )
                                   Hostname = ""
                             Else
                                   ' Assigning to the property name sets the Get's return value;
                                   ' the Object from the row is converted to String at runtime.
                                   Hostname = mdrSource( "Hostname" )
                             End If
                       End Get
                       Set(ByVal Value As String)
                             ' The old value is read before the write so the event sees the prior
                             ' content; swapping these two lines would pass the new value instead.
                             ' No comparison is made, so assigning the same host name again still
                             ' raises Hostname_Changed.
                             Dim xOldValue As Object = mdrSource( "Hostname" )
                             ' The column must exist in the row's table and accept the value after
                             ' the DataRow converts it to the column type; if this write throws,
                             ' the event below is never raised.
                             mdrSource( "Hostname" ) = Value
                             RaiseEvent Hostname_Changed( xOldValue )
                       End Set
                 End Property
                 ''' <summary>
                 ''' Stored as free text: nothing here checks the format, so any string is written
                 ''' to the column unchanged.
                 ''' </summary>
                 Public Property Remote_IP As String
                       Get
                             If mdrSource.IsNull( "Remote_IP" )
                                   Remote_IP = ""
                             Else
                                   Remote_IP = mdrSource( "Remote_IP" )
                             End If
                       End Get
                       Set(ByVal Value As String)
                             Dim xOldValue As Object = mdrSource( "Remote_IP" )
                             mdrSource( "Remote_IP" ) = Value
                             RaiseEvent Remote_IP_Changed( xOldValue )
                       End Set
                 End Property
                 ''' <summary>
                 ''' Remote_IP1 through Remote_IP4 repeat the Remote_IP pattern, each on its own
                 ''' column and event; they pair with Remote_PortN and TimeoutN only by their
                 ''' numbering, since no code here links them.
                 ''' </summary>
                 Public Property Remote_IP1 As String
                       Get
                             If mdrSource.IsNull( "Remote_IP1" )
                                   Remote_IP1 = ""
                             Else
                                   Remote_IP1 = mdrSource( "Remote_IP1" )
                             End If
                       End Get
                       Set(ByVal Value As String)
                             Dim xOldValue As Object = mdrSource( "Remote_IP1" )
                             mdrSource( "Remote_IP1" ) = Value
                             RaiseEvent Remote_IP1_Changed( xOldValue )
                       End Set
                 End Property
                 Public Property Remote_IP2 As String
                       Get
                             If mdrSource.IsNull( "Remote_IP2" )
                                   Remote_IP2 = ""
                             Else
                                   Remote_IP2 = mdrSource( "Remote_IP2" )
                             End If
                       End Get
                       Set(ByVal Value As String)
                             Dim xOldValue As Object = mdrSource( "Remote_IP2" )
                             mdrSource( "Remote_IP2" ) = Value
                             RaiseEvent Remote_IP2_Changed( xOldValue )
                       End Set
                 End Property
                 Public Property Remote_IP3 As String
                       Get
                             If mdrSource.IsNull( "Remote_IP3" )
                                   Remote_IP3 = ""
                             Else
                                   Remote_IP3 = mdrSource( "Remote_IP3" )
                             End If
                       End Get
                       Set(ByVal Value As String)
                             Dim xOldValue As Object = mdrSource( "Remote_IP3" )
                             mdrSource( "Remote_IP3" ) = Value
                             RaiseEvent Remote_IP3_Changed( xOldValue )
                       End Set
                 End Property
                 Public Property Remote_IP4 As String
                       Get
                             If mdrSource.IsNull( "Remote_IP4" )
                                   Remote_IP4 = ""
                             Else
                                   Remote_IP4 = mdrSource( "Remote_IP4" )
                             End If
                       End Get
                       Set(ByVal Value As String)
                             Dim xOldValue As Object = mdrSource( "Remote_IP4" )
                             mdrSource( "Remote_IP4" ) = Value
                             RaiseEvent Remote_IP4_Changed( xOldValue )
                       End Set
                 End Property
                 ''' <summary>
                 ''' The column value is converted to UInt16 at runtime: a stored 8080 returns 8080,
                 ''' but a stored -1 or 70000 lies outside 0 to 65535 and raises OverflowException;
                 ''' a DBNull column returns 0, the same as a stored port 0.
                 ''' </summary>
                 Public Property Remote_Port1 As UInt16
                       Get
                             If mdrSource.IsNull( "Remote_Port1" )
                                   Remote_Port1 = 0
                             Else
                                   Remote_Port1 = mdrSource( "Remote_Port1" )
                             End If
                       End Get
                       Set(ByVal Value As UInt16)
                             Dim xOldValue As Object = mdrSource( "Remote_Port1" )
                             ' The UInt16 is boxed and handed to the DataRow, which converts it to
                             ' the column's declared type; a column type that cannot hold it makes
                             ' this write fail before the event is raised.
                             mdrSource( "Remote_Port1" ) = Value
                             RaiseEvent Remote_Port1_Changed( xOldValue )
                       End Set
                 End Property
                 Public Property Remote_Port2 As UInt16
                       Get
                             If mdrSource.IsNull( "Remote_Port2" )
                                   Remote_Port2 = 0
                             Else
                                   Remote_Port2 = mdrSource( "Remote_Port2" )
                             End If
                       End Get
                       Set(ByVal Value As UInt16)
                             Dim xOldValue As Object = mdrSource( "Remote_Port2" )
                             mdrSource( "Remote_Port2" ) = Value
                             RaiseEvent Remote_Port2_Changed( xOldValue )
                       End Set
                 End Property
                 Public Property Remote_Port3 As UInt16
                       Get
                             If mdrSource.IsNull( "Remote_Port3" )
                                   Remote_Port3 = 0
                             Else
                                   Remote_Port3 = mdrSource( "Remote_Port3" )
                             End If
                       End Get
                       Set(ByVal Value As UInt16)
                             Dim xOldValue As Object = mdrSource( "Remote_Port3" )
                             mdrSource( "Remote_Port3" ) = Value
                             RaiseEvent Remote_Port3_Changed( xOldValue )
                       End Set
                 End Property
                 Public Property Remote_Port4 As UInt16
                       Get
                             If mdrSource.IsNull( "Remote_Port4" )
                                   Remote_Port4 = 0
                             Else
                                   Remote_Port4 = mdrSource( "Remote_Port4" )
                             End If
                       End Get
                       Set(ByVal Value As UInt16)
                             Dim xOldValue As Object = mdrSource( "Remote_Port4" )
                             mdrSource( "Remote_Port4" ) = Value
                             RaiseEvent Remote_Port4_Changed( xOldValue )
                       End Set
                 End Property
                 ''' <summary>
                 ''' Timeouts follow the same null and range rules as the ports; this class neither
                 ''' scales nor interprets the number, so its unit is whatever the row's users agree
                 ''' on.
                 ''' </summary>
                 Public Property Timeout1 As UInt16
                       Get
                             If mdrSource.IsNull( "Timeout1" )
                                   Timeout1 = 0
                             Else
                                   Timeout1 = mdrSource( "Timeout1" )
                             End If
                       End Get
                       Set(ByVal Value As UInt16)
                             Dim xOldValue As Object = mdrSource( "Timeout1" )
                             mdrSource( "Timeout1" ) = Value
                             RaiseEvent Timeout1_Changed( xOldValue )
                       End Set
                 End Property
                 Public Property Timeout2 As UInt16
                       Get
                             If mdrSource.IsNull( "Timeout2" )
                                   Timeout2 = 0
                             Else
                                   Timeout2 = mdrSource( "Timeout2" )
                             End If
                       End Get
                       Set(ByVal Value As UInt16)
                             Dim xOldValue As Object = mdrSource( "Timeout2" )
                             mdrSource( "Timeout2" ) = Value
                             RaiseEvent Timeout2_Changed( xOldValue )
                       End Set
                 End Property
                 Public Property Timeout3 As UInt16
                       Get
                             If mdrSource.IsNull( "Timeout3" )
                                   Timeout3 = 0
                             Else
                                   Timeout3 = mdrSource( "Timeout3" )
                             End If
                       End Get
                       Set(ByVal Value As UInt16)
                             Dim xOldValue As Object = mdrSource( "Timeout3" )
                             mdrSource( "Timeout3" ) = Value
                             RaiseEvent Timeout3_Changed( xOldValue )
                       End Set
                 End Property
                 Public Property Timeout4 As UInt16
                       Get
                             If mdrSource.IsNull( "Timeout4" )
                                   Timeout4 = 0
                             Else
                                   Timeout4 = mdrSource( "Timeout4" )
                             End If
                       End Get
                       Set(ByVal Value As UInt16)
                             Dim xOldValue As Object = mdrSource( "Timeout4" )
                             mdrSource( "Timeout4" ) = Value
                             ' Raised last, when the row already holds the new value, so a handler
                             ' reading Timeout4 sees the new value and can compare it with
                             ' xOldValue.
                             RaiseEvent Timeout4_Changed( xOldValue )
                       End Set
                 End Property

   ''' <summary>
   ''' Public, unlike the column events above, so outside code can attach handlers through
   ''' AddHandler or a WithEvents variable.
   ''' </summary>
   Public Event RemoteInfo_SetDataSource()
   Public Sub SetDataSource()
                       ' Only raises the event; with no handler attached the call does nothing,
                       ' and any actual work on the row is left to the handlers, which run
                       ' synchronously in order of attachment before this call returns.
                       RaiseEvent RemoteInfo_SetDataSource
                 End Sub 'SetDataSource

   Public Event RemoteInfo_GetDataSource()
   Public Sub GetDataSource()
                       ' Works like SetDataSource: the handler, not this method, decides what
                       ' happens, and an exception thrown by a handler propagates back to the
                       ' caller of GetDataSource.
                       RaiseEvent RemoteInfo_GetDataSource
                 End Sub 'GetDataSource
   End Class 'bcRemoteInfo
