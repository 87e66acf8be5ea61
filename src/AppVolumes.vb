''' <summary>
''' The shapes into which JavaScriptSerializer reads the server's replies. Ids that are looked up
''' in Form1's hashtables and lists are strings, as the lookups use them.
''' </summary>
Namespace Global.AppVolumes

    ''' <summary>
    ''' Version holds one string field and nothing else, so only a reply member called version fills
    ''' it.
    ''' </summary>
    Public Class Version
        Public version As String
    End Class

    Public Class named_item
        Public id As String
        Public name As String
    End Class

    ''' <summary>
    ''' The entries reuse named_item. The same class also serves as operating_system in appstacks,
    ''' Services and One_Service.
    ''' </summary>
    Public Class get_os
        Public data As List(Of named_item)
    End Class

    Public Class applications
        Public id As String
        Public name As String
        Public version As String
        ''' <summary>
        ''' An Integer field that is never filled reads 0, not Nothing. A missing count therefore
        ''' cannot be told apart from a count of zero.
        ''' </summary>
        Public service_count As Integer
        Public application_package_id As String
        Public operating_system_id As String
    End Class

    Public Class online
        Public connection_time_human As String
        Public entity_type As String
        Public entity_name As String
        Public agent_status As String
        Public duration_words As String
    End Class

    Public Class Attachments
        Public volume_type As String
        Public entityt As String
        Public snapvol As String
        Public computer As String
        Public event_time_human As String
        Public duration As String
    End Class

    ''' <summary>
    ''' Every field here is a String, including the sizes and the percentage. Any arithmetic on
    ''' total_mb, free_mb or percent_available needs a conversion first.
    ''' </summary>
    Public Class writable
        Public id As String
        Public name As String
        Public owner_type As String
        Public total_mb As String
        Public free_mb As String
        Public percent_available As String
        Public status As String
        Public attached As String
        Public datastore_name As String
        Public mounted_at As String
    End Class

    Public Class writable_datastores
        Public writable_volumes As List(Of writable)
    End Class

    ''' <summary>
    ''' A volume sits three levels down: writable_volume.datastores.writable_volumes, which is a
    ''' list of writable. A level that is never filled stays Nothing, so each step needs a check
    ''' before use.
    ''' </summary>
    Public Class writable_volume
        Public datastores As writable_datastores
    End Class

    Public Class Assignments
        Public application_id As String
    End Class

    Public Class app_item
        Public id As String
        Public name As String
        Public publisher As String
        Public version As String
    End Class

    Public Class file_share
        Public path As String
        Public last_sync As String
    End Class

    ''' <summary>
    ''' application_count is stored next to the applications list and is not computed from it. The
    ''' two can differ.
    ''' </summary>
    Public Class singleappstack
        Public file_share_id As String
        Public file_share As file_share
        Public application_count As Integer
        Public applications As List(Of app_item)
    End Class

    Public Class appstacks
        Public id As String
        Public name As String
        Public path As String
        Public appstack_modified As String
        Public application_count As Integer
        Public operating_system As named_item
        Public applications As List(Of app_item)
    End Class

    Public Class identity
        Public account_name As String
        Public entity_type As String
        Public path As String
    End Class

    ''' <summary>
    ''' Services carries only application_ids as strings, while One_Service carries full app_item
    ''' entries and identities.
    ''' </summary>
    Public Class Services
        Public id As String
        Public name As String
        Public service_type As String
        Public writable As String
        Public application_count As Integer
        Public assigned_users As Integer
        Public application_ids As List(Of String)
        Public operating_system As named_item
    End Class

    Public Class One_Service
        Public service_type As String
        Public application_count As Integer
        Public assigned_users As Integer
        Public operating_system As named_item
        Public applications As List(Of app_item)
        Public identities As List(Of identity)
    End Class

    Public Class pool_policy
        ''' <summary>
        ''' List(Of Object) leaves the shape of each group untyped, so its members can only be read
        ''' at run time.
        ''' </summary>
        Public AssignedGroups As List(Of Object)
    End Class

    Public Class gold_pattern
        Public osType As String
    End Class

    ''' <summary>
    ''' The pool policy and the gold pattern are nested objects, and either stays Nothing when it is
    ''' not filled.
    ''' </summary>
    Public Class Enzo_DT_Pools
        Public vmRootName As String
        Public actualSize As Integer
        Public dtPoolPolicy As pool_policy
        Public dtGoldPattern As gold_pattern
    End Class

    Public Class EnzoIPs
        Public float As String
    End Class

    Public Class EnzoTenant
        Public id As String
    End Class

    Public Class Enzo_Data
        Public customer_id As String
    End Class

    Public Class EnzoToken
        Public redemptionToken As String
    End Class

End Namespace
