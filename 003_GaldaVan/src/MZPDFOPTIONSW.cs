/*
 * Holds the bit flags and the options record passed by reference to mzGeneratePDFW. Values from
 * the two flag classes are ORed into the record's Flags and Interface fields. The packed Unicode
 * struct also carries the PDF version, compression switches, document properties, viewer
 * presentation settings and the JPEG quality.
 */
using System;
using System.Runtime.InteropServices;

namespace GaldaVan
{
    // structure element Flags
    public static class MzGenerateOptions
    {
        public const uint MZ_GENERATE_IMAGES = 0x00000001;
        public const uint MZ_GENERATE_TEXT = 0x00000002;
        public const uint MZ_GENERATE_GRAPHICS = 0x00000004;
        /// <summary>
        /// Equals 0x1 | 0x2 | 0x4, so it sets all three generate bits at once.
        /// </summary>
        public const uint MZ_GENERATE_ALL = 0x00000007;
    }

    // structure element Interface
    public static class MzInterfaceOptions
    {
        public const uint MZ_INTERFACE_HIDEMENUBAR = 0x00000001;
        public const uint MZ_INTERFACE_HIDETOOLBAR = 0x00000002;
        public const uint MZ_INTERFACE_HIDEWINDOWUI = 0x00000004;
    }

    /// <summary>
    /// CharSet.Unicode together with the LPWStr attributes sends the string fields as UTF-16
    /// pointers, and Pack = 1 leaves no padding between fields.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1, CharSet = CharSet.Unicode)]
    public struct MZPDFOPTIONSW
    {
        public uint StructSize; // 结构体的大小
        // 下面对应于DFR-104用户界面中的输出选项区
        public uint Flags; // 包含或排除输入的元素
        public PdfVersion Version; // PDF版本
        /// <summary>
        /// UnmanagedType.Bool marshals each bool as a 4-byte Win32 BOOL, not as a single byte, and
        /// this affects the packed layout.
        /// </summary>
        [MarshalAs(UnmanagedType.Bool)]
        public bool PDFCompress; // PDF "Flate" compression
        [MarshalAs(UnmanagedType.Bool)]
        public bool JPGCompress; // Image JPG compression
        // 下面的字段对应于DFR-104用户界面中的文档属性区
        [MarshalAs(UnmanagedType.LPWStr)]
        public string Title;
        /// <summary>
        /// Like Title, each string field is marshalled as a pointer to a null-terminated UTF-16
        /// copy, so the struct holds pointers rather than inline text; a null string becomes a null
        /// pointer.
        /// </summary>
        [MarshalAs(UnmanagedType.LPWStr)]
        public string Subject;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string Author;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string Keywords;
        //  下面的字段对应于DFR-104用户界面中的呈现选项
        public PdfPageMode PageMode;
        public PdfPageLayout PageLayout;
        /// <summary>
        /// Takes MzInterfaceOptions bits; for example, 0x1 | 0x2 = 3 hides both the menu bar and
        /// the toolbar.
        /// </summary>
        public uint Interface;
        public uint Page;
        public PdfMagnification Magnification;
        public uint CustomMagnification;

        // image encoding options
        public uint JPGQuality;
    }
}
