/*
 * Holds named integer constants for the imaging controls: annotation styles and types, display
 * scales, edit-text commands, file types, fit modes and palettes.
 */
namespace ImgeditLibCtl
{
/// <summary>
/// Every member has an explicit value, so reordering members does not change the numbers.
/// </summary>
public enum AnnotationStyleConstants 
{
   wiTransparent = 0,
   wiOpaque = 1
}
public enum AnnotationTypeConstants 
{
   /// <summary>
   /// wiNone is 0, which is also the default value of an unassigned AnnotationTypeConstants field.
   /// </summary>
   wiNone = 0,
   wiStraightLine = 1,
   wiFreehandLine = 2,
   wiHollowRect = 3,
   wiFilledRect = 4,
   wiImageEmbedded = 5,
   wiImageReference = 6,
   wiText = 7,
   wiTextStamp = 8,
   wiTextFromFile = 9,
   wiTextAttachment = 10,
   wiAnnotationSelection = 11
}
public enum DisplayScaleConstants 
{
   wiScaleNormal = 0,
   wiScaleGray4 = 1,
   wiScaleGray8 = 2,
   wiScaleStamp = 3,
   wiScaleOptimize = 4
}
public enum EditCommandConstants 
{
   /// <summary>
   /// Values run from 0 to 10 with no gaps.
   /// </summary>
   wiCutEditText = 0,
   wiCopyEditText = 1,
   wiPasteEditText = 2,
   wiUndoEditText = 3,
   wiSelectAllEditText = 4,
   wiDeleteEditText = 5,
   wiCanUndoEditText = 6,
   wiIsEditTextSelected = 7,
   wiFinishEditText = 8,
   wiCancelEditText = 9,
   wiIsModifiedEditText = 10
}
/// <summary>
/// Numbering starts at 1, so 0 has no named member; a cast of 0 still compiles and prints as the
/// bare number.
/// </summary>
public enum FileTypeConstants 
{
   wiFileTypeTIFF = 1,
   wiFileTypeAWD = 2,
   wiFileTypeBMP = 3,
   wiFileTypePCX = 4,
   wiFileTypeDCX = 5,
   wiFileTypeJPG = 6,
   wiFileTypeXIF = 7,
   wiFileTypeGIF = 8,
   wiFileTypeWIFF = 9
}
/// <summary>
/// wiBEST_FIT is 0 and so is the default of an unassigned FitToConstants field.
/// </summary>
public enum FitToConstants 
{
   wiBEST_FIT = 0,
   wiFIT_TO_WIDTH = 1,
   wiFIT_TO_HEIGHT = 2,
   wiINCH_TO_INCH = 3
}
public enum ImagePaletteConstants 
{
   wiPaletteCustom = 0,
   wiPaletteCommon = 1,
   wiPaletteGray8 = 2,
   wiPaletteRGB24 = 3,
   wiPaletteBlackWhite = 4
}
}
