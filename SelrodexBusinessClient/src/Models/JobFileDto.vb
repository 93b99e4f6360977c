Imports System.Text.Json.Serialization

Namespace Models
    ''' <summary>
    ''' Wire shape for a file attached to a shift_job. Mirrors the
    ''' JobFileResource on the Laravel side. The desktop client uses
    ''' these records to show the user what reference artifacts came
    ''' with the job (sketches, exports, gcode, photos).
    '''
    ''' is_local_reference flags "this file lives on a specific PC, not
    ''' the cloud" - useful for files like the .vmd in the ViMill folder
    ''' that we don't pull across the network. The client can resolve
    ''' the local_path on-disk and offer to copy it into the cache.
    ''' </summary>
    Public Class JobFileDto
        <JsonPropertyName("public_id")> Public Property PublicId As String = String.Empty
        <JsonPropertyName("job_public_id")> Public Property JobPublicId As String = String.Empty
        <JsonPropertyName("original_filename")> Public Property OriginalFilename As String = String.Empty
        ''' <summary>
        ''' Long, so files over 2 GB fit.
        ''' </summary>
        <JsonPropertyName("size_bytes")> Public Property SizeBytes As Long
        <JsonPropertyName("mime")> Public Property Mime As String = "application/octet-stream"
        <JsonPropertyName("kind")> Public Property Kind As String = "other"
        <JsonPropertyName("is_local_reference")> Public Property IsLocalReference As Boolean
        <JsonPropertyName("local_machine_id")> Public Property LocalMachineId As String
        <JsonPropertyName("local_path")> Public Property LocalPath As String
        <JsonPropertyName("uploaded_at")> Public Property UploadedAt As DateTime

        ''' <summary>
        ''' Convenience flag the desktop UI can read without re-deriving
        ''' availability. Shared-cloud files are always available; local
        ''' references are available only on the machine that registered
        ''' them when local_machine_id matches this PC's MachineName.
        ''' </summary>
        <JsonIgnore> Public ReadOnly Property AvailableOnThisMachine As Boolean
            Get
                ' Cloud files skip the machine check entirely, so LocalMachineId is only read for
                ' local references.
                If Not IsLocalReference Then Return True
                If String.IsNullOrEmpty(LocalMachineId) Then Return False
                ' Compared ignoring case, as Windows machine names are not case-sensitive.
                Return String.Equals(LocalMachineId, Environment.MachineName, StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        ''' <summary>
        ''' Derived at read time. JsonIgnore keeps this and AvailableOnThisMachine out of serialized
        ''' output, since both depend on the PC doing the reading.
        ''' </summary>
        <JsonIgnore> Public ReadOnly Property LocationLabel As String
            Get
                If Not IsLocalReference Then Return "Cloud"
                If AvailableOnThisMachine Then Return "Local . this PC"
                ' Example: a reference registered on SHOP-02 shows "Local . SHOP-02" on any other
                ' PC. An empty id shows "Local . " with nothing after it.
                Return "Local . " & LocalMachineId
            End Get
        End Property
    End Class
End Namespace
