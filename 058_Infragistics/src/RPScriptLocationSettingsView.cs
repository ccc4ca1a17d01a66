/*
 * A modal dialog for choosing the folder of an R or Python interpreter.
 * RPScriptLocationSettingsContentArea shows a language-specific message, an editable path box with
 * a Browse folder picker, and a label whose link text opens a download page and then closes the
 * dialog. RPScriptLocationSettingsView wraps that area. It starts from the stored path if that
 * path verifies, otherwise from the detected one, and supplies OK and Cancel buttons. OK checks
 * that the interpreter executable exists inside the folder, stores the folder under a per-language
 * key, closes the popup and runs the success block. Cancel asks whether to save only when the path
 * differs from the stored one. Any language other than "R" is treated as Python.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Engine.ML;

namespace Infragistics
{
    public class RPScriptLocationSettingsContentArea : CPView
    {
        private CPLabel _confirmationLabel;
        private InteractiveLabel _downloadLabel;
        private CPIconLabelButton _browseButton;
        private CPGridViewItemTextBoxCell _executableLocation;

        private ExecutionBlock _closeHandler;
        private CPList _triggers;
        private string _language;

        public string GetExecutablePath()
        {
            // Returns whatever the box holds now, whether typed or set by Browse.
            return _executableLocation.GetText();
        }

        public RPScriptLocationSettingsContentArea(string contextId, string language, string executablePath,
            ExecutionBlock closeHandler) : base(contextId)
        {
            _language = language;
            _closeHandler = closeHandler;

            // Only an exact "R" picks the R text; every other value gets the Python text.
            string confirmation = _language.Equals("R") ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RConfirmationMessage) 
                : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PythonConfirmationMessage);
            _confirmationLabel = new CPLabel(ContextId);
            _confirmationLabel.SetTextWrapping(true);
            _confirmationLabel.FontSize = CurrentTheme.FontSizeBody;
            _confirmationLabel.SetText(confirmation);
            AddSubview(_confirmationLabel);

            _executableLocation = new CPGridViewItemTextBoxCell(
                ContextId, false, CPTheme.ItemGuideStyleMedium, "x");
            _executableLocation.SetBackgroundColor(ColorUtility.ConvertToNative(NativeColorUtility.ConvertHexStringToColorInt("#FFFFFF")));
            _executableLocation.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            _executableLocation.SetText(executablePath);
            AddSubview(_executableLocation);


            _browseButton = new CPIconLabelButton(
                ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Tertiary);
            _browseButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Browse));
            _browseButton.AddClickHandler(
                new PointExecutionBlock((double x, double y) =>
                {
                    // The picker opens at the current path if there is one. Only OK with a
                    // non-blank selection replaces the text; the dialog is disposed either way.
                    using (var dialog = new System.Windows.Forms.FolderBrowserDialog())
                    {
                        if (!string.IsNullOrEmpty(_executableLocation.GetText()))
                        {
                            dialog.SelectedPath = _executableLocation.GetText();
                        }

                        if (dialog.ShowDialog() == System.Windows.Forms.DialogResult.OK &&
                            !string.IsNullOrWhiteSpace(dialog.SelectedPath))
                        {
                            _executableLocation.SetText(dialog.SelectedPath);
                        }
                    }
                }));
            AddSubview(_browseButton);

            _downloadLabel = new InteractiveLabel(ContextId);
            _downloadLabel.LabelTextAlignment = System.Windows.TextAlignment.Left;
            _downloadLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFontName);
            _downloadLabel.SetColors(CurrentTheme.ForegroundColor.Color, CurrentTheme.AccentColorTextOnly.Color);
            // The trigger ties the localized link text to an action. SetText with the trigger list
            // makes that part of the message clickable, and Render must follow SetText.
            var trigger = new InteractionTrigger(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ScriptDownloadHere),
                new ExecutionBlock(() =>
                {
                    if (_language.Equals("R"))
                    {
                        NativeUIUtility.Utility().OpenUrl("https://docs.microsoft.com/en-us/machine-learning-server/r-client/install-on-windows#how-to-install-with-internet-access");
                        // closeHandler is the view's CloseDialog, so leaving for the download page
                        // can still prompt to save a changed path.
                        closeHandler();
                    }
                    else
                    {
                        NativeUIUtility.Utility().OpenUrl("https://www.python.org/downloads/windows/");
                        closeHandler();
                    }
                }));
            _triggers = new CPList();
            _triggers.Add(trigger);
            string downloadMessage = _language.Equals("R") ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RDownloadMessage)
                : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PythonDownloadMessage);
            _downloadLabel.SetText(downloadMessage, _triggers);
            _downloadLabel.Render();
            AddSubview(_downloadLabel);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double padding = CurrentTheme.Padding15;
            double y = padding;

            // Labels are sized to the full width before their wrapped heights are read.
            _confirmationLabel.CalculateSizeToFit(w);
            double confirmationHeight = _confirmationLabel.GetCalculatedHeight();
            MeasureView(_confirmationLabel, 0, y, w, confirmationHeight); 

            double locationPadding = CurrentTheme.Padding10;
            _browseButton.CalculateSizeToFit();
            double browseWidth = _browseButton.GetCalculatedWidth();

            y = y + confirmationHeight + padding;
            double selectorHeight = _executableLocation.GetCalculatedHeight();                
            // The text box leaves room for the button plus two gaps; w = 400, browseWidth = 80 and
            // locationPadding = 10 give a 300-wide box and the button at x = 320.
            MeasureView(_executableLocation, 0, y, w - (browseWidth + locationPadding*2), selectorHeight);
            MeasureView(_browseButton, w - browseWidth, y, browseWidth, selectorHeight);

            // Rows are separated by Padding15, which is also the top margin.
            y = y + selectorHeight + padding;
            _downloadLabel.CalculateSizeToFit(w);
            double downloadHeight = _downloadLabel.GetCalculatedHeight();
            MeasureView(_downloadLabel, 0, y, w, downloadHeight);
        }
    }
  public class RPScriptLocationSettingsView : CPViewBase, CPPopupViewDelegate
  {
      private ObjectBlock _successBlock;
      private RPScriptLocationSettingsContentArea _contentArea;
      private string _detectedPath;
      private string _language;


      public string ConfiguredPath {
      get
      {
          // Long-term storage key, separate for each language.
          return _language.Equals("R") ? "RConfiguredPath" : "PythonConfiguredPath";
      }}

      public string ExecutableName
      {
      get
        {
            // Appended to the chosen folder when checking for the interpreter: folder F becomes
            // F\bin\rscript.exe for R and F\python.exe otherwise.
            return _language.Equals("R") ? "\\bin\\rscript.exe" : "\\python.exe";
      }}

      public RPScriptLocationSettingsView(string contextId, string language, string executablePath, ObjectBlock successBlock) : base(contextId)
      {
          _successBlock = successBlock;
          _detectedPath = executablePath;
          _language = language;

          string initialPath = CPLongTermMemoryStorageUtility.Utility(ContextId).GetString(ConfiguredPath);
          // The stored path is used only if it is non-null, non-empty and passes
          // VerifyInterpreterLocation; otherwise the caller's detected path is used.
          if (initialPath == null || initialPath.Equals("") || 
              !Infragistics.ReportPlus.DataLayer.Engine.ML.ScriptEvaluator.VerifyInterpreterLocation(_language, initialPath))
          {
              initialPath = _detectedPath;
          }
          // The content area's close request goes through CloseDialog, so the unsaved-changes
          // check applies there too.
          _contentArea = new RPScriptLocationSettingsContentArea(ContextId, language, initialPath, () => { CloseDialog(); });
          AddSubview(_contentArea);
      }
      
      public static void Show(CPViewBase relativeView, string language, string executablePath, ObjectBlock successBlock)
      {
          // Static entry point. It builds the view and shows it as a modal popup titled for the
          // language, with the view's own nav buttons.
          string title = language.Equals("R") ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RVisualization) 
              : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PythonVisualization);
          RPScriptLocationSettingsView view = new RPScriptLocationSettingsView(relativeView.ContextId, language, executablePath, successBlock);
          CPPopupManager.ShowModalDialogWithView(relativeView, view, NativeEMLocalizeUtil.Localize(title),
                  EMIcons.Icons().GetPythonIcon(), view.GetNavBarButtons());
      }

      /// <summary>
      /// Builds two icon buttons: the tick runs SaveScriptPath and the close icon runs CloseDialog.
      /// </summary>
      public CPList GetNavBarButtons()
      {
          CPList navButtons = new CPList();

          CPIconButton okButton = new CPIconLabelButton(ContextId,
              CurrentTheme.NavButtonStyleGuideSize, CPIconButtonStyle.Primary);
          okButton.SetIcon(EMIcons.Icons().GetTickIcon());
          okButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
          {
              SaveScriptPath();
          }));
          navButtons.Add(okButton);
          CPIconButton cancelButton = new CPIconLabelButton(ContextId,
              CurrentTheme.NavButtonStyleGuideSize, CPIconButtonStyle.Primary);
          cancelButton.SetIcon(EMIcons.Icons().GetCloseIcon());
          cancelButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
          {
              CloseDialog();
          }));
          navButtons.Add(cancelButton);

          return navButtons;
      }

      private void CloseDialog()
      {
          string executablePath = _contentArea.GetExecutablePath();
          // Closes without asking when the box is empty or equals the stored value. The comparison
          // is with storage, not with the starting text, so an untouched detected path still
          // triggers the prompt.
          if (executablePath == null || executablePath.Equals("") ||
              executablePath.Equals(CPLongTermMemoryStorageUtility.Utility(ContextId).GetString(ConfiguredPath)))
          {
              CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
              return;
          }

          // The three Ask outcomes are these: the first does nothing and leaves the dialog open,
          // the second closes without saving, and the third saves.
          ObjectBlock cancelBlock = new ObjectBlock((object obj) =>
          {
              // do nothing
          });

          ObjectBlock okCancelBlock = new ObjectBlock((object obj) =>
          {
              CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
          });

          ObjectBlock okBlock = new ObjectBlock((object obj) =>
          {
              // SaveScriptPath closes the popup only if validation passes; otherwise an error
              // shows and the dialog stays open.
              SaveScriptPath();
          });
          string savemessage = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ScriptPathSaveMessage);

          CPPopupManager.Ask(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UnsavedChanges), savemessage,
              NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Save), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Discard),
              CurrentTheme.AccentColor.Native, null, okBlock, okCancelBlock, cancelBlock);
      }

      private void SaveScriptPath()
      {
          string message = null;
          string executablePath = _contentArea.GetExecutablePath();
          // An empty path shows a "browse for the directory" error and nothing is saved.
          if (executablePath == null || executablePath.Equals(""))
          {
              message = _language.Equals("R") ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RBrowseDirectory)
                  : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PythonBrowseDirectory); 
              string title = _language.Equals("R") ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RVisualization)
                  : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PythonVisualization); 
              CPPopupManager.NotifyErrorMessage(this, title, message, null);
              return;
          }

          // The folder must contain ExecutableName; otherwise a "no executable" error shows and
          // nothing is saved.
          if (!NativeFileUtility.FileExists(executablePath + ExecutableName))
          {
              message = _language.Equals("R") ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RNoExecutable)
                  : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PythonNoExecutable);
              string title = _language.Equals("R") ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RVisualization)
                  : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PythonVisualization);
              CPPopupManager.NotifyErrorMessage(this, title, 
                  message, null);
              return;
          }

          // Saves first, then closes using PopupId, then calls the success block with null.
          CPLongTermMemoryStorageUtility.Utility(ContextId).SaveString(ConfiguredPath, _contentArea.GetExecutablePath());
          CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
          _successBlock.Invoke(null);

      }

      public override void SizeChanged(double w, double h)
      {
          base.SizeChanged(w, h);

          double y = 0;
          // Side padding depends on the width and drops to zero on small areas.
          double padding = CurrentTheme.ResolvePaddingForModal(w);

          // If we are small screen no left and right padding should be used.
          if (CurrentTheme.IsSmallArea(w))
          {
              padding = 0;
          }

          // y is 0, so the content gets side and bottom padding only; w = 600 with padding 40
          // gives x = 40 and width 520.
          MeasureView(_contentArea, padding, y, w-padding*2, h-y-padding);
      }

      public override double GetCalculatedWidth()
      {
          // The dialog has a fixed width and a densified fixed height of 250.
          return CurrentTheme.MediumDialogWidth;
      }

      public override double GetCalculatedHeight()
      {
          return NativeUIUtility.Utility().Densify(250);
      }

      #region CPPopupViewDelegate
      /// <summary>
      /// Identifies this dialog in the ClosePopup calls; the other delegate callbacks do nothing.
      /// </summary>
      public string PopupId { get; set; }
      public void CleanupAfterPopupCloses() { }

      public void PopupClosing() { }

      public void PopupFinishedShowing() { }
      #endregion
    }

}
