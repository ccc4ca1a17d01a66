/*
 * WPF one-way converter that maps a path string to a relative image path: 'Images/Check.png' when
 * the file or directory exists, 'Images/Wrong.png' otherwise. Names ending in .RDL are first
 * resolved under an 'RDL Files' folder whose root depends on whether the application is network
 * deployed. Errors show a message box and fall back to the wrong image.
 */
using BMScommon;
using System;
using System.Globalization;
using System.IO;
using System.Windows.Data;
using System.Windows.Forms;

namespace VelviDex.Converters
{
    [ValueConversion(typeof(string), typeof(string))]
    public class IsPathValidToImageConverter : IValueConverter
    {
        #region IValueConverter Members

        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            try
            {
                if (value == null)
                {
                    return "Images/Wrong.png";
                }

                // ToUpper makes the check case-insensitive, so 'report.rdl' and 'Report.RDL' both
                // get the RDL folder prefixed.
                if (value.ToString().ToUpper().EndsWith(".RDL"))
                {
                    string rootDir = "";

                    if (System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed == true)
                    {
                        // The root is the parent of the update location's folder. Example:
                        // 'X:\Apps\Tool\Tool.application' gives folder 'X:\Apps\Tool' and root
                        // 'X:\Apps', so 'report.rdl' becomes 'X:\Apps\RDL Files\report.rdl'.
                        DirectoryInfo f = new DirectoryInfo(Path.GetDirectoryName(
                                    System.Deployment.Application.ApplicationDeployment
                                    .CurrentDeployment.UpdateLocation.LocalPath));

                        rootDir = f.Parent.FullName;
                    }
                    else
                    {
                        // For ClickOnce it is not detected so we need to specify the Hard drive letter of Vmap as it maps to a ficticious letter when installed in VS
                        rootDir = @"D:\Ficticious V drive\DotNetApps\BMS-TORTEREN";
                    }

                    value = rootDir + "\\RDL Files\\" + value.ToString();
                }                

                if (!System.IO.File.Exists(value.ToString()) && !System.IO.Directory.Exists(value.ToString()))
                {
                    return "Images/Wrong.png";
                }

                return "Images/Check.png";

            }
            catch (Exception ex)
            {
                MessageBox.Show("Error while validating paths\r\n" + ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return "Images/Wrong.png";
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new System.NotSupportedException();
        }

        #endregion
    }
}
