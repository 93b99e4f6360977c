Imports Selrodex.Business.Client
Imports Selrodex.Business.Client.Models

#If REPEAT Then ' the attribute stands on frmSelrodexProfile.vb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
#End If
Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form


#Region "Clients tab state"

#End Region

#Region "Stock tab state"

#End Region

#Region "Suppliers / Equipment / Team state (Account & More group)"

#End Region

#Region "Jobs tab state"

#End Region

#Region "Feedback tab state"

#End Region


    #If REPEAT Then ' another version of these members is built (README)
    ''' <summary>
    ''' 50 × 1024 × 1024 bytes, which is 50 MiB for each attached file. The L suffix makes the
    ''' constant a Long, the same type .NET uses for file lengths such as FileInfo.Length.
    ''' </summary>
    Private Const FeedbackMaxFileBytes As Long = 52428800L
    ''' <summary>
    ''' 200 × 1024 × 1024 bytes, which is 200 MiB for all attachments together, four times the
    ''' per-file cap. Twelve files at the full 50 MiB would come to 600 MiB. So with large files
    ''' this total is reached before FeedbackMaxFiles, and at most four files can each sit at the
    ''' per-file maximum.
    ''' </summary>
    Private Const FeedbackMaxTotalBytes As Long = 209715200L
    #End If

    'Required by the Windows Form Designer

End Class
