Option Strict Off
Option Explicit On

''' <summary>
''' Which list EditCutPreviewData.CutCommandImportExport fills: IMPORT the plot command file,
''' EXPORT the original file.
''' </summary>
Public Enum CutCommandImportExportMode As Short
	IMPORT = EditCutPreviewData.CutPreviewType_Plot
	EXPORT = EditCutPreviewData.CutPreviewType_Original
End Enum
