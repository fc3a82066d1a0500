/*
 * Status codes for the native calls. SUCCESS is 1 and FAILURE is 0, and each specific error is a
 * distinct negative value from -1 to -17, so a returned int can be cast and compared against these
 * members.
 */
namespace GaldaVan
{
    internal enum ErrorEnum
    {
        SUCCESS = 1,
        FAILURE = 0,
        NO_MEMORY = (-1),
        INVALID_PARAMETER = (-2),
        PAGE_ALREADY_CLOSED = (-3),
        DOCUMENT_NOT_CLOSED = (-4),
        DOCUMENT_CLOSED = (-5),
        DOCUMENT_EMPTY = (-6),
        INVALID_STRUCTURE_SIZE = (-7),
        USER_ABORT = (-8),
        CANT_CREATE_PAGE = (-9),
        USER_NAME_LOCK = (-10),
        PASSWORD_LOCK = (-11),
        INTERNAL_ERROR = (-12),
        NOT_SUPPORTED = (-13),
        INVALID_FONT_TABLE = (-14),
        INVALID_DATA = (-15),
        FILE_OPEN = (-16),
        FILE_WRITE = (-17)
    }
}
