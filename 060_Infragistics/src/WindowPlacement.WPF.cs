using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace Infragistics
{

    [StructLayout(LayoutKind.Sequential)]
    [Serializable]
    public struct RECT
    {
        public int Left;    // x position of upper-left corner
        public int Top;     // y position of upper-left corner
        public int Right;   // x position of lower-right corner
        public int Bottom;  // y position of lower-right corner

        public RECT(int left, int top, int right, int bottom)
        {
            Left = left;
            Top = top;
            Right = right;
            Bottom = bottom;
        }
    }

    /// <summary>
    /// Saves and restores native window placement as XML so the position survives restarts.
    /// </summary>
    public static class WindowPlacement
    {
        #region Private methods

        [DllImport("user32.dll")]
        private static extern bool SetWindowPlacement(IntPtr hWnd,
            [In] ref WINDOWPLACEMENT lpwndpl);

        [DllImport("user32.dll")]
        private static extern bool GetWindowPlacement(IntPtr hWnd,
            out WINDOWPLACEMENT lpwndpl);

        private static System.Text.Encoding encoding = new UTF8Encoding();
        private static XmlSerializer serializer =
            new XmlSerializer(typeof(WINDOWPLACEMENT));
        #endregion
        #region Public methods

        /// <summary>
        /// Sets the last window placement for the window
        /// </summary>
        /// <param name="placementXml">XML representation returned by
        /// the GetPlacement method.</param>
        public static void SetPlacement(IntPtr windowHandle, string placementXml)
        {
            // Null or empty XML means nothing was stored, so the window keeps its current
            // placement.
            if (string.IsNullOrEmpty(placementXml))
            {
                return;
            }

            WINDOWPLACEMENT placement;
            byte[] xmlBytes = encoding.GetBytes(placementXml);
            try
            {
                using (MemoryStream memoryStream = new MemoryStream(xmlBytes))
                {
                    placement = (WINDOWPLACEMENT)serializer.Deserialize(memoryStream);
                }
                // The native call needs length set to the struct size; the stored value is not
                // relied on.
                placement.length = Marshal.SizeOf(typeof(WINDOWPLACEMENT));
                placement.flags = 0;
                // A window saved minimized is brought back shown normally so it does not reopen
                // out of sight.
                placement.showCmd = (placement.showCmd == SW_SHOWMINIMIZED ? SW_SHOWNORMAL : placement.showCmd);
                SetWindowPlacement(windowHandle, ref placement);
            }
            catch (InvalidOperationException)
            {
                // Parsing placement XML failed. Fail silently.
            }
        }

        /// <summary>
        /// Stores the window placement for the provided handle
        /// </summary>
        /// <param name="windowHandle">the handle to the window to get the placement</param>
        /// <returns>Window Placement as an xml string</returns>
        public static string GetPlacement(IntPtr windowHandle)
        {
            WINDOWPLACEMENT placement;
            placement = new WINDOWPLACEMENT();
            GetWindowPlacement(windowHandle, out placement);

            using (MemoryStream memoryStream = new MemoryStream())
            {
                using (XmlTextWriter xmlTextWriter = new XmlTextWriter(memoryStream, Encoding.UTF8))
                {
                    serializer.Serialize(xmlTextWriter, placement);
                    byte[] xmlBytes = memoryStream.ToArray();
                    return encoding.GetString(xmlBytes);
                }
            }
        }
        #endregion

        const int SW_SHOWNORMAL = 1;
        const int SW_SHOWMINIMIZED = 2;
    }
}
