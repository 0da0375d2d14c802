Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("KC_Batch_Removal_and_Export_Utility.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to About {0}.
        '''</summary>
        Friend ReadOnly Property AboutX0() As String
            Get
                Return ResourceManager.GetString("AboutX0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Backing up Contents of Batch {0}.
        '''</summary>
        Friend ReadOnly Property BackingUpContentsOfBatchX0() As String
            Get
                Return ResourceManager.GetString("BackingUpContentsOfBatchX0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Backing up Batch Database file.
        '''</summary>
        Friend ReadOnly Property BatchIDX0BackingUpBatchDatabaseFile() As String
            Get
                Return ResourceManager.GetString("BatchIDX0BackingUpBatchDatabaseFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Backing up Full Text OCR data.
        '''</summary>
        Friend ReadOnly Property BatchIDX0BackingUpFullTextOCRData() As String
            Get
                Return ResourceManager.GetString("BatchIDX0BackingUpFullTextOCRData", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Backing up Images.
        '''</summary>
        Friend ReadOnly Property BatchIDX0BackingUpImages() As String
            Get
                Return ResourceManager.GetString("BatchIDX0BackingUpImages", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Backing up Kofax PDF data.
        '''</summary>
        Friend ReadOnly Property BatchIDX0BackingUpKofaxPDFData() As String
            Get
                Return ResourceManager.GetString("BatchIDX0BackingUpKofaxPDFData", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Batch backup/export failed batch present in the system {1}.
        '''</summary>
        Friend ReadOnly Property BatchIDX0BatchBackupExportFailedBatchPrese() As String
            Get
                Return ResourceManager.GetString("BatchIDX0BatchBackupExportFailedBatchPrese", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Batch processing completed.
        '''</summary>
        Friend ReadOnly Property BatchIDX0BatchProcessCompleted() As String
            Get
                Return ResourceManager.GetString("BatchIDX0BatchProcessCompleted", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Deleting Batch.
        '''</summary>
        Friend ReadOnly Property BatchIDX0DeletingBatch() As String
            Get
                Return ResourceManager.GetString("BatchIDX0DeletingBatch", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Exporting Batch XML.
        '''</summary>
        Friend ReadOnly Property BatchIDX0ExportingBatchXML() As String
            Get
                Return ResourceManager.GetString("BatchIDX0ExportingBatchXML", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Batch is in an individual batch database.
        '''</summary>
        Friend ReadOnly Property BatchIsInAnIndividualBatchDatabase() As String
            Get
                Return ResourceManager.GetString("BatchIsInAnIndividualBatchDatabase", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch ID={0} Batch is in the Batch Catalog database.
        '''</summary>
        Friend ReadOnly Property BatchIsInTheBatchCatalogDatabase() As String
            Get
                Return ResourceManager.GetString("BatchIsInTheBatchCatalogDatabase", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Batch {0} could not be deleted normally. Performing force delete for Batch {0}.
        '''</summary>
        Friend ReadOnly Property BatchX0CouldNotBeDeletedNormallyPerforming() As String
            Get
                Return ResourceManager.GetString("BatchX0CouldNotBeDeletedNormallyPerforming", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Please select location for storing batch XML.
        '''</summary>
        Friend ReadOnly Property BatchXMLFileFolderDescription() As String
            Get
                Return ResourceManager.GetString("BatchXMLFileFolderDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Clear current selection.
        '''</summary>
        Friend ReadOnly Property ClearCurrentSelection() As String
            Get
                Return ResourceManager.GetString("ClearCurrentSelection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error Source: {0}, Code:{1}, Message {2}.
        '''</summary>
        Friend ReadOnly Property COMErrorX0X1X2() As String
            Get
                Return ResourceManager.GetString("COMErrorX0X1X2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Could not create backup folder “{0}”. Please make sure the current user has sufficient permissions to create this folder.
        '''</summary>
        Friend ReadOnly Property CouldNotCreateBackupFolder() As String
            Get
                Return ResourceManager.GetString("CouldNotCreateBackupFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Could not create XML Auto-Import folder: {0}{1}1. Reason: {2}
        '''{0}{1}2. Please manually verify that the folder exists and the current user (associated with this Utility) has write permissions into this folder..
        '''</summary>
        Friend ReadOnly Property CouldNotCreateXMLAutoImportFolderX0X1X1X2() As String
            Get
                Return ResourceManager.GetString("CouldNotCreateXMLAutoImportFolderX0X1X1X2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error Processing Batches.
        '''</summary>
        Friend ReadOnly Property ErrorProcessingBatches() As String
            Get
                Return ResourceManager.GetString("ErrorProcessingBatches", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to File Name:{0}Path:{1}Description{2}.
        '''</summary>
        Friend ReadOnly Property FileNameX0X1X2() As String
            Get
                Return ResourceManager.GetString("FileNameX0X1X2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Find and Select.
        '''</summary>
        Friend ReadOnly Property FindAndSelect() As String
            Get
                Return ResourceManager.GetString("FindAndSelect", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Generating Batch Documents XML.
        '''</summary>
        Friend ReadOnly Property GeneratingBatchDocumentsXML() As String
            Get
                Return ResourceManager.GetString("GeneratingBatchDocumentsXML", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Generating Batch Fields XML.
        '''</summary>
        Friend ReadOnly Property GeneratingBatchFieldsXML() As String
            Get
                Return ResourceManager.GetString("GeneratingBatchFieldsXML", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Generating Batch Folders XML.
        '''</summary>
        Friend ReadOnly Property GeneratingBatchFoldersXML() As String
            Get
                Return ResourceManager.GetString("GeneratingBatchFoldersXML", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Generating Loose Pages XML.
        '''</summary>
        Friend ReadOnly Property GeneratingLoosePagesXML() As String
            Get
                Return ResourceManager.GetString("GeneratingLoosePagesXML", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Please select root folder for Image backup/export.
        '''</summary>
        Friend ReadOnly Property ImageBackupFolderDescription() As String
            Get
                Return ResourceManager.GetString("ImageBackupFolderDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to PLEASE RUN AS ADMINISTRATOR..
        '''</summary>
        Friend ReadOnly Property MustBeAdminMessage() As String
            Get
                Return ResourceManager.GetString("MustBeAdminMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No batches to process.
        '''</summary>
        Friend ReadOnly Property NoBatchesToProcess() As String
            Get
                Return ResourceManager.GetString("NoBatchesToProcess", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Operation aborted.
        '''</summary>
        Friend ReadOnly Property OperationAborted() As String
            Get
                Return ResourceManager.GetString("OperationAborted", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Operation Completed.
        '''</summary>
        Friend ReadOnly Property OperationCompleted() As String
            Get
                Return ResourceManager.GetString("OperationCompleted", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Please select a backup folder..
        '''</summary>
        Friend ReadOnly Property PleaseSelectABackupFolder() As String
            Get
                Return ResourceManager.GetString("PleaseSelectABackupFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Processing Batch {0}.
        '''</summary>
        Friend ReadOnly Property ProcessingBatchX0() As String
            Get
                Return ResourceManager.GetString("ProcessingBatchX0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Process not performed since the backup folder is R/O ih your process is Backup or Backup+Remove: {0}.
        '''</summary>
        Friend ReadOnly Property ProcessNotPerformedSinceTheBackupFolderIsR() As String
            Get
                Return ResourceManager.GetString("ProcessNotPerformedSinceTheBackupFolderIsR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Process not performed since the XML Auto-Import folder is R/O ih your process is Export or Export+Remove: {0}.
        '''</summary>
        Friend ReadOnly Property ProcessNotPerformedSinceTheXMLAutoImportFo() As String
            Get
                Return ResourceManager.GetString("ProcessNotPerformedSinceTheXMLAutoImportFo", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reading Batch Data For Batch Id {0}.
        '''</summary>
        Friend ReadOnly Property ReadingBatchDataMessage() As String
            Get
                Return ResourceManager.GetString("ReadingBatchDataMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reading Batch Definition Data.
        '''</summary>
        Friend ReadOnly Property ReadingBatchDefDataMessage() As String
            Get
                Return ResourceManager.GetString("ReadingBatchDefDataMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Saving Batch XML Into File {0}.
        '''</summary>
        Friend ReadOnly Property SavingBatchXML() As String
            Get
                Return ResourceManager.GetString("SavingBatchXML", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property splash_kc_support() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("splash_kc_support", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property splash_kc10_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("splash_kc10_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property splash_kc10_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("splash_kc10_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Started Processing Batch ID={0}.
        '''</summary>
        Friend ReadOnly Property StartedProcessingBatchIDX0() As String
            Get
                Return ResourceManager.GetString("StartedProcessingBatchIDX0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The backup folder does not exist. Would you like the Batch Removal and Export Utility to create it?.
        '''</summary>
        Friend ReadOnly Property TheBackupFolderDoesNotExistCreateIt() As String
            Get
                Return ResourceManager.GetString("TheBackupFolderDoesNotExistCreateIt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The XML Auto-Import folder: 	{0} does not exist. Would you like the Batch Removal and Export Utility to create it?.
        '''</summary>
        Friend ReadOnly Property TheXMLAutoImportFolderX0DoesNotExistCreate() As String
            Get
                Return ResourceManager.GetString("TheXMLAutoImportFolderX0DoesNotExistCreate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unable to extract Index Field name..
        '''</summary>
        Friend ReadOnly Property UnableToExtractIndexFieldName() As String
            Get
                Return ResourceManager.GetString("UnableToExtractIndexFieldName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unable to obtain batch GUID. KCNSBatchID row is missing, KCNS tables are not cleared, or other problems with underlying Kofax Capture database..
        '''</summary>
        Friend ReadOnly Property UnableToObtainBatchGUIDKCNSTablesNotCleare() As String
            Get
                Return ResourceManager.GetString("UnableToObtainBatchGUIDKCNSTablesNotCleare", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unhandled Exception in KC Batch Removal and Export Utility.
        '''</summary>
        Friend ReadOnly Property UnhandledExcaption() As String
            Get
                Return ResourceManager.GetString("UnhandledExcaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Version {0}.
        '''</summary>
        Friend ReadOnly Property VersionX0() As String
            Get
                Return ResourceManager.GetString("VersionX0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {0} of {1} items selected.
        '''</summary>
        Friend ReadOnly Property X0OfX1ItemsSelected() As String
            Get
                Return ResourceManager.GetString("X0OfX1ItemsSelected", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
