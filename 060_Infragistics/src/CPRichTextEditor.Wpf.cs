/*
 * Supplies the pieces a CefSharp browser needs to host the rich text editor in WPF. A scheme
 * handler factory serves the editor page, its script and Roboto fonts from manifest resources of
 * the UI assembly, keyed by URL path. A context menu handler removes browser navigation entries,
 * rebuilds the menu for images, and enables undo and redo from flags its owner sets. It also lets
 * the owner claim commands before default handling. A keyboard handler forwards each WPF key event
 * to the browser host and marks navigation keys and Ctrl+A as handled.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using CefSharp;
using CefSharp.Handler;
using CefSharp.Wpf;
using CefSharp.Wpf.Handler;
using CefSharp.Wpf.Internals;
using Core.NetStandard;
namespace Infragistics
{
	internal class RichTextSchemeHandlerFactory : ISchemeHandlerFactory
	{
		private Dictionary<string, byte[]> _resources;
		/// <summary>
		/// There is one shared instance. All resources are read into memory once when it is built,
		/// and later requests only look them up.
		/// </summary>
		internal static readonly ISchemeHandlerFactory Instance = new RichTextSchemeHandlerFactory();
		private RichTextSchemeHandlerFactory()
		{
			_resources = new Dictionary<string, byte[]>();
			Assembly UIAssembly = typeof(CPRichTextLabel).Assembly;
			// Keys are URL paths as the browser requests them, while values are loaded by resource
			// names inside the assembly, so the two naming schemes differ.
			_resources["/richtexteditor.html"] = GetResourceBytes("RichText\\richtexteditor.html", UIAssembly);
			_resources["/richtexteditor.js"] = GetResourceBytes("RichText\\richtexteditor.js", UIAssembly);
			_resources[$"/Fonts/Roboto-Regular.ttf"] = GetResourceBytes("UI.WPF.EmbeddedFonts.Roboto-Regular.ttf", UIAssembly);
			_resources[$"/Fonts/Roboto-Bold.ttf"] = GetResourceBytes("UI.WPF.EmbeddedFonts.Roboto-Bold.ttf", UIAssembly);
			_resources[$"/Fonts/Roboto-Light.ttf"] = GetResourceBytes("UI.WPF.EmbeddedFonts.Roboto-Light.ttf", UIAssembly);
			_resources[$"/Fonts/Roboto-Medium.ttf"] = GetResourceBytes("UI.WPF.EmbeddedFonts.Roboto-Medium.ttf", UIAssembly);
			_resources[$"/Fonts/Roboto-Mono-Regular.ttf"] = GetResourceBytes("UI.WPF.EmbeddedFonts.Roboto-Mono-Regular.ttf", UIAssembly);
			_resources[$"/Fonts/Roboto-Mono-Bold.ttf"] = GetResourceBytes("UI.WPF.EmbeddedFonts.Roboto-Mono-Bold.ttf", UIAssembly);
			_resources[$"/Fonts/Roboto-Mono-Italic.ttf"] = GetResourceBytes("UI.WPF.EmbeddedFonts.Roboto-Mono-Italic.ttf", UIAssembly);
			_resources[$"/Fonts/Roboto-Mono-BoldItalic.ttf"] = GetResourceBytes("UI.WPF.EmbeddedFonts.Roboto-Mono-BoldItalic.ttf", UIAssembly);
		}
		private static byte[] GetResourceBytes(string resource, Assembly assembly)
		{
			// The whole resource is copied into a byte array, so the stream is closed at once and
			// the same bytes can be served for any number of requests.
			using (var stream = assembly.GetManifestResourceStream(resource))
			{
				using (var memoryStream = new MemoryStream())
				{
					stream.CopyTo(memoryStream);
					return memoryStream.ToArray();
				}
			}
		}
		public IResourceHandler Create(IBrowser browser, IFrame frame, string schemeName, IRequest request)
		{
			// Only the path matters. A request for .../richtexteditor.js?v=2 has AbsolutePath
			// /richtexteditor.js, which matches its key, and its .js extension picks the MIME
			// type. Lookup uses the dictionary's default ordinal comparison, so the path's case
			// must match exactly.
			var url = new Uri(request.Url);
			var path = url.AbsolutePath;
			var fileExtension = Path.GetExtension(path);
			byte[] stream;
			if (_resources.TryGetValue(path, out stream))
			{
				return new ByteArrayResourceHandler(Cef.GetMimeType(fileExtension), stream);
			}
			// Any path not loaded in the constructor gets a 404 response that names the requested
			// URL.
			return ResourceHandler.ForErrorMessage("File Not Found - " + request.Url, System.Net.HttpStatusCode.NotFound);
		}
	}
	internal class RichTextContextMenuHandler : CefSharp.Wpf.Handler.ContextMenuHandler
	{
		/// <summary>
		/// These flags are set by the owner and read each time a menu opens, to enable or disable
		/// the Undo and Redo entries.
		/// </summary>
		internal bool CanUndo;
		internal bool CanRedo;
		internal Action BeforeContextMenuCallback;
		internal Func<CefMenuCommand, bool> ExecuteCallback;
		internal RichTextContextMenuHandler(bool addDevtoolsMenuItems) : base(addDevtoolsMenuItems)
		{
		}
		protected override void OnBeforeContextMenu(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IContextMenuParams parameters, IMenuModel model)
		{
			base.OnBeforeContextMenu(chromiumWebBrowser, browser, frame, parameters, model);
			if (BeforeContextMenuCallback != null)
			{
				// This runs before the loop below reads CanUndo and CanRedo, so the owner can
				// refresh those flags here.
				BeforeContextMenuCallback();
			}
			if ((parameters.TypeFlags & ContextMenuTypeFlags.Media) == ContextMenuTypeFlags.Media)
			{
				if (parameters.MediaType == ContextMenuMediaType.Image && parameters.HasImageContents)
				{
					// For an image with contents, the browser's items are replaced with a fixed
					// editing menu labelled with WPF command texts.
					model.Clear();
					model.AddItem(CefMenuCommand.Undo, ApplicationCommands.Undo.Text);
					model.AddItem(CefMenuCommand.Redo, ApplicationCommands.Redo.Text);
					model.AddSeparator();
					model.AddItem(CefMenuCommand.Cut, ApplicationCommands.Cut.Text);
					model.AddItem(CefMenuCommand.Copy, ApplicationCommands.Copy.Text);
					model.AddItem(CefMenuCommand.Paste, ApplicationCommands.Paste.Text);
					model.AddItem(CefMenuCommand.SelectAll, ApplicationCommands.SelectAll.Text);
					model.AddSeparator();
					model.AddItem(CefMenuCommand.Print, ApplicationCommands.Print.Text);
				}
			}
			// Walking from the end keeps the indices of unvisited items valid when RemoveAt shifts
			// later items down.
			for (var i = model.Count - 1; i >= 0; i--)
			{
				var menuCommand = model.GetCommandIdAt(i);
				switch (menuCommand)
				{
					case CefMenuCommand.ViewSource:
					case CefMenuCommand.StopLoad:
					case CefMenuCommand.Back:
					case CefMenuCommand.Forward:
					case CefMenuCommand.Reload:
						{
							model.RemoveAt(i);
							break;
						}
					case CefMenuCommand.Undo:
						{
							model.SetEnabledAt(i, CanUndo);
							break;
						}
					case CefMenuCommand.Redo:
						{
							model.SetEnabledAt(i, CanRedo);
							break;
						}
				}
			}
		}
		protected override void ExecuteCommand(IBrowser browser, ContextMenuExecuteModel model)
		{
			if (ExecuteCallback != null)
			{
				// A true result means the owner handled the command, so the default handling is
				// skipped.
				if (ExecuteCallback(model.MenuCommand))
				{
					return;
				}
			}
			base.ExecuteCommand(browser, model);
		}
	}
	internal class CustomWpfImeKeyboardHandler : WpfImeKeyboardHandler
	{
		internal CustomWpfImeKeyboardHandler(WPFWebBrowser browser) : base(browser)
		{
		}
		public override void HandleKeyPress(KeyEventArgs e)
		{
			if (owner.IsDisposed)
			{
				return;
			}
			// When Alt is involved, WPF reports Key.System and puts the real key in SystemKey, so
			// that key is used instead.
			var browser = owner.GetBrowser();
			var key = e.SystemKey == Key.None ? e.Key : e.SystemKey;
			if (browser != null)
			{
				var vkey = 0;
				// The left and right forms of Alt, Ctrl and Shift each share one virtual-key code.
				// Every other key is converted by KeyInterop.
				switch (key)
				{
					case Key.LeftAlt:
					case Key.RightAlt:
						vkey = 18;
						break;
					case Key.LeftCtrl:
					case Key.RightCtrl:
						vkey = 17;
						break;
					case Key.LeftShift:
					case Key.RightShift:
						vkey = 16;
						break;
					default:
						vkey = KeyInterop.VirtualKeyFromKey(key);
						break;
				}
				int message;
				// The message value depends on whether the key is going down or up and whether it
				// arrived as a system key.
				if (e.IsDown)
				{
					message = e.SystemKey != Key.None ? 0x0104 : 0x0100;
				}
				else
				{
					message = e.SystemKey != Key.None ? 0x0105 : 0x0101;
				}
				browser.GetHost().SendKeyEvent(message, vkey, 0);
			}
			// This runs even when the browser is null. Marking these keys handled stops WPF from
			// routing them further. Ctrl+A counts only when Control is the sole modifier held.
			switch (key)
			{
				case Key.Tab:
				case Key.End:
				case Key.Home:
				case Key.Left:
				case Key.Up:
				case Key.Right:
				case Key.Down:
					{
						e.Handled = true;
						break;
					}
				case Key.A:
					{
						if (Keyboard.Modifiers == ModifierKeys.Control)
						{
							e.Handled = true;
						}
						break;
					}
			}
		}
	}
}
