/*
 * Builds vector icons from lists of geometry parts and caches them through the lookup and storage
 * that PathIconsBase provides. Each getter first asks CheckForIcon for an entry under its key.
 * Only when that returns null does it fill a CPList with PathIconPart objects, wrap the list in a
 * PathIcon and store the result in the inherited _iconsByKey dictionary under the same key.
 * Getters that take a contextId first resolve a CPTheme through ThemeManager. They take part
 * colors from that theme and append its Name to the key, so each theme name gets its own entry.
 * The other getters pass 0 as the first part argument and use one fixed key.
 */
using System.Windows;
using System.Windows.Media;

namespace Infragistics {
	/// <summary>
	/// Declares no fields of its own; every built icon goes into the base class's _iconsByKey. Keys
	/// must stay distinct across getters, because a getter that finds a non-null entry under its
	/// key returns it without building anything. The getters do not depend on one another, so they
	/// can be called in any order.
	/// </summary>
	public class EMIcons : PathIconsBase {
		#region TextSize Icon [Dynamic]
		/// <summary>
		/// Generates 'TextSize' icon.
		/// Change TextSize icon by modifying 'GetTextSizeIcon()'.
		/// Reuse TextSize icon by calling 'this.GetTextSizeIcon()' in your code.
		/// </summary>
		public PathIcon GetTextSizeIcon() {
			// The lookup key must match the key written a few lines below character for character;
			// if the two differed, the icon would be rebuilt and stored again on every call.
			PathIcon iconToReturn = base.CheckForIcon("TextSize");
			// A non-null result skips construction entirely, so edits to the geometry below only
			// show up for keys that are not already in the dictionary.
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// Both parts here pass 0 and false and use the overload without CPStrokeCap and
				// CPStrokeJoin arguments, unlike most parts in the other getters.
				pathList.Add(new PathIconPart(0, false, "M17.5397704,15.4465339 L12.7864167,15.4465339 L11.8827373,18.1575722 L9,18.1575722 L13.8979424,5 L16.4101711,5 L21.3352239,18.1575722 L18.4524866,18.1575722 L17.5397704,15.4465339 Z M13.518397,13.250593 L16.8077901,13.250593 L15.1540568,8.32554022 L13.518397,13.250593 Z"));
				pathList.Add(new PathIconPart(0, false, "M6.99650116,16.8888416 L4.77199364,16.8888416 L4.34908346,18.1575722 L3,18.1575722 L5.29217315,12 L6.46786344,12 L8.7727239,18.1575722 L7.42364044,18.1575722 L6.99650116,16.8888416 Z M5.11455088,15.8611699 L6.65394392,15.8611699 L5.8800183,13.5563094 L5.11455088,15.8611699 Z"));
				// Every getter passes 0 and 24 to this constructor, except GetStopSendIcon, which
				// passes 29 as the second value.
				iconToReturn = new PathIcon(0, 24, pathList);
				// The dictionary indexer adds or overwrites, so storing under a key that already
				// exists replaces that entry instead of throwing.
				_iconsByKey["TextSize"] = iconToReturn;
			}
			// Returns either the entry that CheckForIcon found or the icon that was just built and
			// stored.
			return iconToReturn;
		}
		#endregion

		#region Opacity Icon [Dynamic]
		/// <summary>
		/// Generates 'Opacity' icon.
		/// Change Opacity icon by modifying 'GetOpacityIcon()'.
		/// Reuse Opacity icon by calling 'this.GetOpacityIcon()' in your code.
		/// </summary>
		public PathIcon GetOpacityIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Opacity");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// Both parts start at the same point and follow the same right-hand curves. This
				// one closes back along a straight line and passes false with no cap or join
				// arguments, while the next part traces the whole outline with true, Round and
				// Bevel.
				pathList.Add(new PathIconPart(0, false, "M12,3.75787233 C15.7195382,8.55405093 17.5793072,12.0538965 17.5793072,14.2574091 C17.5793072,17.5626779 15.0813663,20.2421277 12,20.2421277 L12,3.75787233 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12,20.2421277 C15.0813663,20.2421277 17.5793072,17.5626779 17.5793072,14.2574091 C17.5793072,12.0538965 15.7195382,8.55405093 12,3.75787233 C8.28046185,8.55405093 6.42069277,12.0538965 6.42069277,14.2574091 C6.42069277,17.5626779 8.9186337,20.2421277 12,20.2421277 Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Opacity"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Text Icon [Dynamic]
		/// <summary>
		/// Generates 'Text' icon.
		/// Change Text icon by modifying 'GetTextIcon()'.
		/// Reuse Text icon by calling 'this.GetTextIcon()' in your code.
		/// </summary>
		public PathIcon GetTextIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Text");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// All three parts pass the same 0, true, Round and Bevel arguments, so only their
				// geometry strings differ. This first string uses comma-plus-space separators,
				// while the other two use the compact form.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M5.863852, 8.746548L5.863852, 5.447529L5.863852, 5.447529L18.152290, 5.447529L18.152290, 8.746548"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12.0080707,17.8127641 L12.0080707,5.47454682"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M8.93596133,18.0261205 L15.08018,18.0261205"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Text"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Line Icon [Dynamic]
		/// <summary>
		/// Generates 'Line' icon.
		/// Change Line icon by modifying 'GetLineIcon()'.
		/// Reuse Line icon by calling 'this.GetLineIcon()' in your code.
		/// </summary>
		public PathIcon GetLineIcon() {
			// Follows the same lookup, build, store and return pattern as the other getters, with
			// one segment as the only part.
			PathIcon iconToReturn = base.CheckForIcon("Line");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M18.9109841,5.11820666 L5.09850228,18.9721805"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Line"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Minus Icon [Dynamic]
		/// <summary>
		/// Generates 'Minus' icon.
		/// Change Minus icon by modifying 'GetMinusIcon()'.
		/// Reuse Minus icon by calling 'this.GetMinusIcon()' in your code.
		/// </summary>
		public PathIcon GetMinusIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Minus");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// A single horizontal segment at y 12 running from x 4 to x 20, built with the
				// same true, Round and Bevel arguments as the Line icon.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M4,12 L20,12"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Minus"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Oval Icon [Dynamic]
		/// <summary>
		/// Generates 'Oval' icon.
		/// Change Oval icon by modifying 'GetOvalIcon()'.
		/// Reuse Oval icon by calling 'this.GetOvalIcon()' in your code.
		/// </summary>
		public PathIcon GetOvalIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Oval");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// The only part passes true but none of the cap and join arguments that the other
				// true parts in this class carry.
				pathList.Add(new PathIconPart(0, true, "M12.5,20 C16.6421356,20 20,16.6421356 20,12.5 C20,8.35786438 16.6421356,5 12.5,5 C8.35786438,5 5,8.35786438 5,12.5 C5,16.6421356 8.35786438,20 12.5,20 Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Oval"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Border Icon [Dynamic]
		/// <summary>
		/// Generates 'Border' icon.
		/// Change Border icon by modifying 'GetBorderIcon()'.
		/// Reuse Border icon by calling 'this.GetBorderIcon()' in your code.
		/// </summary>
		public PathIcon GetBorderIcon(string contextId) {
			// The theme is resolved before the cache lookup on every call, because its Name is
			// part of the key. For example, a theme named Dark gives the key BorderDark, so each
			// distinct theme name is cached separately with colors taken from that theme.
			CPTheme t = ThemeManager.Theme(contextId);
			PathIcon iconToReturn = base.CheckForIcon("Border" + t.Name);
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// This first part repeats the outline of the next one without the closing Z and
				// passes 0 and false. The next part takes the theme's
				// ForegroundColorOverMainAtRest value and passes true.
				pathList.Add(new PathIconPart(0, false, "M4.000000, 19.999117L20.000000, 19.999117L20.000000, 23.999117L4.000000, 23.999117"));
				pathList.Add(new PathIconPart(t.ForegroundColorOverMainAtRest.Color, true, "M4.000000, 19.999117L20.000000, 19.999117L20.000000, 23.999117L4.000000, 23.999117Z"));
				// This part and the next one both start at the same two points and take the same
				// theme value, so every part after the first follows the theme.
				pathList.Add(new PathIconPart(t.ForegroundColorOverMainAtRest.Color, true, "M17.0233025,9.03566865 L14.3790035,6.39136967 L16.024168,4.74673729 C16.3567934,4.41421944 16.8994664,4.41761218 17.226472,4.74452789 L18.6707062,6.18836514 C19.0020949,6.51966278 18.9951588,7.06381235 18.6684669,7.3905042 L17.0233025,9.03566865 Z"));
				pathList.Add(new PathIconPart(t.ForegroundColorOverMainAtRest.Color, true, "M17.0233025,9.03566865 L14.3790035,6.39136967 L6.42866208,14.342438 L5.57254045,17.2614213 C5.43960398,17.7146738 5.70422819,17.9730024 6.15284308,17.8415644 L9.07296105,16.9860101 L17.0233025,9.03566865 Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				// Uses the same Border-plus-Name concatenation as the lookup; another call whose
				// context resolves to a theme with this Name will therefore find this instance.
				_iconsByKey["Border" + t.Name] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Fill Icon [Dynamic]
		/// <summary>
		/// Generates 'Fill' icon.
		/// Change Fill icon by modifying 'GetFillIcon()'.
		/// Reuse Fill icon by calling 'this.GetFillIcon()' in your code.
		/// </summary>
		public PathIcon GetFillIcon(string contextId) {
			// Resolves the theme before the lookup for the same reason as GetBorderIcon: the key
			// is Fill followed by the theme Name.
			CPTheme t = ThemeManager.Theme(contextId);
			PathIcon iconToReturn = base.CheckForIcon("Fill" + t.Name);
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// The first two parts describe almost the same band, one left open with 0 and
				// false and the other closed with the theme value and true. This is the same
				// pairing GetBorderIcon uses.
				pathList.Add(new PathIconPart(0, false, "M4.000000, 20.000000L20.000000, 20.000000L20.000000, 24.000000L4.000000, 24.000000"));
				pathList.Add(new PathIconPart(t.ForegroundColorOverMainAtRest.Color, true, "M4.000000, 19.999117L20.000000, 19.999117L20.000000, 23.999117L4.000000, 23.999117Z"));
				// This open part shares three points with the closed outline that follows it. The
				// closed version adds the starting point and passes true, Round and Bevel.
				pathList.Add(new PathIconPart(t.ForegroundColorOverMainAtRest.Color, false, "M5.135081, 11.137778L19.026995, 11.137778L11.383867, 18.780905L4.377667, 11.774706"));
				pathList.Add(new PathIconPart(t.ForegroundColorOverMainAtRest.Color, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12.020794, 4.131579L19.026995, 11.137778L11.383867, 18.780905L4.377667, 11.774706Z"));
				// This part and the last segment also use ForegroundColorOverMainAtRest, so only
				// the first part in this icon ignores the theme.
				pathList.Add(new PathIconPart(t.ForegroundColorOverMainAtRest.Color, false, "M19.0269941,18.1160887 C19.924985,18.1160887 20.6529505,17.3352268 20.6529505,16.3719848 C20.6529505,15.7298235 20.110965,14.7098768 19.0269941,13.3121447 C17.9430232,14.7098768 17.4010378,15.7298235 17.4010378,16.3719848 C17.4010378,17.3352268 18.1290032,18.1160887 19.0269941,18.1160887 Z"));
				pathList.Add(new PathIconPart(t.ForegroundColorOverMainAtRest.Color, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12.4976275,4.61119732 L10.3239799,2.43754968"));
				iconToReturn = new PathIcon(0, 24, pathList);
				// The key must use the same Fill-plus-Name string as the lookup above, or each
				// call would build a new icon.
				_iconsByKey["Fill" + t.Name] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region CloseCircle Icon [Dynamic]
		/// <summary>
		/// Generates 'CloseCircle' icon.
		/// Change CloseCircle icon by modifying 'GetCloseCircleIcon()'.
		/// Reuse CloseCircle icon by calling 'this.GetCloseCircleIcon()' in your code.
		/// </summary>
		public PathIcon GetCloseCircleIcon(string contextId) {
			// Unlike Border and Fill, this icon reads two other theme values: ForegroundColor for
			// the first part and ItemBackgroundColor for both crossing segments. The segments
			// therefore follow the item background of the resolved theme.
			CPTheme t = ThemeManager.Theme(contextId);
			PathIcon iconToReturn = base.CheckForIcon("CloseCircle" + t.Name);
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				pathList.Add(new PathIconPart(t.ForegroundColor.Color, false, "M12,19 C15.8659932,19 19,15.8659932 19,12 C19,8.13400675 15.8659932,5 12,5 C8.13400675,5 5,8.13400675 5,12 C5,15.8659932 8.13400675,19 12,19 Z"));
				// The two segments use the same pair of x values and the same pair of y values but
				// swap their ends, so they cross. Both pass true with Round and Bevel.
				pathList.Add(new PathIconPart(t.ItemBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M9.65495815,14.3450418 L14.3450418,9.65495815"));
				pathList.Add(new PathIconPart(t.ItemBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M14.3450418,14.3450418 L9.65495815,9.65495815"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["CloseCircle" + t.Name] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Export Icon [Dynamic]
		/// <summary>
		/// Generates 'Export' icon.
		/// Change Export icon by modifying 'GetExportIcon()'.
		/// Reuse Export icon by calling 'this.GetExportIcon()' in your code.
		/// </summary>
		public PathIcon GetExportIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Export");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// All three parts pass 0, true, Round and Bevel. This first path ends without a
				// closing Z, so its outline stays open.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M18,11 C18,13.502668 18,11.8188148 18,16.8241508 C18,17.4735544 17.5149482,18 16.90814,18 L7.09185999,18 C6.48884237,18 6,17.4776365 6,16.8241508 C6,15.0449057 6,8.20929247 6,7.17584922 C6,6.52644563 6.48505185,6 7.09185999,6 C10.0092877,6 11.5412861,6 13,6"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M15.441543, 4.344066L19.577658, 4.357435L19.577658, 8.480181"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M19.5709734,4.35075025 L12.4999056,11.4218181 L19.5709734,4.35075025 Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Export"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Send Icon [Dynamic]
		/// <summary>
		/// Generates 'Send' icon.
		/// Change Send icon by modifying 'GetSendIcon()'.
		/// Reuse Send icon by calling 'this.GetSendIcon()' in your code.
		/// </summary>
		public PathIcon GetSendIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Send");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// The second part runs from the third point of this outline to its first point, so
				// the two parts share those endpoints.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M20.319082, 12.000000L4.705160, 20.000000L7.705160, 12.000000L4.705160, 4.000000Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M7.70516018,12 L20.3190825,12Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Send"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region SendFilled Icon [Dynamic]
		/// <summary>
		/// Generates 'SendFilled' icon.
		/// Change SendFilled icon by modifying 'GetSendFilledIcon()'.
		/// Reuse SendFilled icon by calling 'this.GetSendFilledIcon()' in your code.
		/// </summary>
		public PathIcon GetSendFilledIcon() {
			PathIcon iconToReturn = base.CheckForIcon("SendFilled");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// Uses the same geometry as the first part of GetSendIcon, but passes false
				// instead of true while still giving Round and Bevel. It is cached under its own
				// key, so it is built separately from Send.
				pathList.Add(new PathIconPart(0, false, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M20.319082, 12.000000L4.705160, 20.000000L7.705160, 12.000000L4.705160, 4.000000Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["SendFilled"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region StopSend Icon [Dynamic]
		/// <summary>
		/// Generates 'StopSend' icon.
		/// Change StopSend icon by modifying 'GetStopSendIcon()'.
		/// Reuse StopSend icon by calling 'this.GetStopSendIcon()' in your code.
		/// </summary>
		public PathIcon GetStopSendIcon() {
			PathIcon iconToReturn = base.CheckForIcon("StopSend");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// These strings begin with O and R instead of the M commands used everywhere else.
				// Both parts pass the same fixed integer in the first argument instead of 0 or a
				// theme value, so this icon does not change with the theme. Square and Round are
				// also used here in place of Round and Bevel.
				pathList.Add(new PathIconPart(-9860865, true, CPStrokeCap.Square, CPStrokeJoin.Round, "O14,14.5, 13.5"));
				pathList.Add(new PathIconPart(-9860865, false, "R7, 7.5, 14, 14, 2, 0"));
				// 29 here, where every other getter passes 24.
				iconToReturn = new PathIcon(0, 29, pathList);
				_iconsByKey["StopSend"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Opportunities Icon [Dynamic]
		/// <summary>
		/// Generates 'Opportunities' icon.
		/// Change Opportunities icon by modifying 'GetOpportunitiesIcon()'.
		/// Reuse Opportunities icon by calling 'this.GetOpportunitiesIcon()' in your code.
		/// </summary>
		public PathIcon GetOpportunitiesIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Opportunities");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// The first three parts pass true with Round and Bevel. The fourth, a single long
				// closed path, passes false with no cap or join arguments.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M18.0166187,9.29753175 C18.0166187,5.97459483 15.3228422,3.28100776 12.0000947,3.28100776 C8.67715781,3.28100776 5.98338129,5.97459483 5.98338129,9.29753175 C5.98338129,11.5999065 7.27731853,13.5995415 9.17711394,14.6108207 L9.17711394,16.6528924 L14.8230755,16.6528924 L14.8230755,14.6108207 C16.7228709,13.5995415 18.0166187,11.5999065 18.0166187,9.29753175 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M9.17701921,18.7404675 L14.8229808,18.7404675"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M9.93481554,20.8515012 L14.0651845,20.8515012"));
				// This geometry matches the first part of GetLeadsIcon point for point, shifted.
				// For example, its start point 12.9653718,10.8068722 appears there as
				// 16.7050529,8.71240515, with x larger by about 3.74 and y smaller by about 2.09.
				pathList.Add(new PathIconPart(0, false, "M12.9653718,10.8068722 C12.9653718,10.5770207 12.8923612,10.3870579 12.7463379,10.2369784 C12.6003145,10.0868988 12.3569459,9.95169405 12.0162247,9.83135999 C11.6755036,9.71102593 11.4105022,9.59948198 11.2212127,9.49672481 C10.5911489,9.15870779 10.2761218,8.6584501 10.2761218,7.99593674 C10.2761218,7.54705013 10.4126786,7.17794108 10.6857964,6.88859851 C10.9589141,6.59925594 11.3293752,6.42754587 11.7971908,6.37346315 L11.7971908,5.48921504 L12.4461802,5.48921504 L12.4461802,6.38157551 C12.9166999,6.44917892 13.2804008,6.64860597 13.5372937,6.97986265 C13.7941867,7.31111933 13.9226312,7.74174656 13.9226312,8.27175725 L12.9410347,8.27175725 C12.9410347,7.93103609 12.864644,7.6626546 12.7118603,7.46660473 C12.5590766,7.27055486 12.3515373,7.17253139 12.089236,7.17253139 C11.829639,7.17253139 11.6268318,7.24283788 11.4808085,7.38345296 C11.3347851,7.52406804 11.2617745,7.72552316 11.2617745,7.98782437 C11.2617745,8.22308422 11.3341091,8.41169489 11.4787804,8.55366203 C11.6234516,8.69562918 11.8688483,8.83015794 12.2149778,8.95725234 C12.5611072,9.08434674 12.8328688,9.2019749 13.0302707,9.31014035 C13.2276727,9.41830579 13.3939746,9.54201817 13.5291814,9.68128118 C13.6643882,9.82054419 13.7684958,9.98076186 13.8415075,10.161939 C13.9145192,10.3431161 13.9510245,10.5553876 13.9510245,10.7987599 C13.9510245,11.2557589 13.8110875,11.62622 13.5312095,11.9101543 C13.2513314,12.1940886 12.8612656,12.3617425 12.3610004,12.4131211 L12.3610004,13.204077 L11.7160671,13.204077 L11.7160671,12.4171773 C11.1806482,12.3576863 10.7689496,12.1656955 10.4809591,11.8411991 C10.1929686,11.5167028 10.0489755,11.0867516 10.0489755,10.5513326 L11.0346282,10.5513326 C11.0346282,10.8920538 11.1204832,11.1557031 11.2921959,11.3422885 C11.4639085,11.5288739 11.7066011,11.6221652 12.0202809,11.6221652 C12.3285524,11.6221652 12.5631327,11.5478026 12.7240288,11.3990751 C12.8849249,11.2503476 12.9653718,11.0529486 12.9653718,10.8068722 Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Opportunities"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Siren Icon [Dynamic]
		/// <summary>
		/// Generates 'Siren' icon.
		/// Change Siren icon by modifying 'GetSirenIcon()'.
		/// Reuse Siren icon by calling 'this.GetSirenIcon()' in your code.
		/// </summary>
		public PathIcon GetSirenIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Siren");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// All seven parts pass 0, true, Round and Bevel. The five short parts after the
				// two outlines each run from one point to another and back before Z.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M6.399620, 17.028772L17.771255, 17.028772L17.771255, 20.046642L6.399620, 20.046642 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12.0854376,7.60020153 C14.6890657,7.60020153 16.7997233,9.71085914 16.7997233,12.3144872 L16.7997233,17.028773 L7.37115184,17.028773 L7.37115184,12.3144872 C7.37115184,9.71085914 9.48180945,7.60020153 12.0854376,7.60020153 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M16.5093691,7.91876977 L18.3276437,6.10049519 L16.5093691,7.91876977 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M18.2490836,12.6301382 L20.8205122,12.6301382 L18.2490836,12.6301382 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12.0854376,6.22568911 L12.0854376,3.65426054 L12.0854376,6.22568911 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M7.18323119,8.32666747 L5.36495661,6.50839289 L7.18323119,8.32666747 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M5.92179151,12.6301382 L3.35036294,12.6301382 L5.92179151,12.6301382 Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Siren"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Leads Icon [Dynamic]
		/// <summary>
		/// Generates 'Leads' icon.
		/// Change Leads icon by modifying 'GetLeadsIcon()'.
		/// Reuse Leads icon by calling 'this.GetLeadsIcon()' in your code.
		/// </summary>
		public PathIcon GetLeadsIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Leads");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// Passes false with no cap or join arguments, while the second part passes true
				// with Round and Bevel, the same split used in GetOpportunitiesIcon.
				pathList.Add(new PathIconPart(0, false, "M16.7050529,8.71240515 C16.7050529,8.48255358 16.6320424,8.29259086 16.486019,8.1425113 C16.3399956,7.99243175 16.096627,7.85722697 15.7559059,7.73689291 C15.4151847,7.61655885 15.1501834,7.5050149 14.9608938,7.40225773 C14.3308301,7.06424071 14.015803,6.56398302 14.015803,5.90146966 C14.015803,5.45258305 14.1523598,5.083474 14.4254775,4.79413143 C14.6985953,4.50478886 15.0690564,4.33307879 15.5368719,4.27899607 L15.5368719,3.39474796 L16.1858614,3.39474796 L16.1858614,4.28710843 C16.6563811,4.35471184 17.0200819,4.55413889 17.2769749,4.88539557 C17.5338678,5.21665225 17.6623124,5.64727948 17.6623124,6.17729017 L16.6807158,6.17729017 C16.6807158,5.83656901 16.6043251,5.56818752 16.4515414,5.37213765 C16.2987577,5.17608778 16.0912184,5.07806431 15.8289172,5.07806431 C15.5693201,5.07806431 15.3665129,5.1483708 15.2204896,5.28898588 C15.0744662,5.42960096 15.0014557,5.63105608 15.0014557,5.89335729 C15.0014557,6.12861714 15.0737902,6.3172278 15.2184615,6.45919495 C15.3631328,6.6011621 15.6085295,6.73569086 15.9546589,6.86278526 C16.3007883,6.98987966 16.5725499,7.10750782 16.7699519,7.21567327 C16.9673538,7.32383871 17.1336557,7.44755109 17.2688625,7.5868141 C17.4040693,7.72607711 17.508177,7.88629478 17.5811887,8.0674719 C17.6542003,8.24864902 17.6907056,8.46092053 17.6907056,8.70429279 C17.6907056,9.1612918 17.5507687,9.5317529 17.2708906,9.8156872 C16.9910125,10.0996215 16.6009467,10.2672754 16.1006815,10.318654 L16.1006815,11.1096099 L15.4557483,11.1096099 L15.4557483,10.3227102 C14.9203293,10.2632192 14.5086307,10.0712284 14.2206402,9.74673207 C13.9326497,9.42223573 13.7886567,8.99228453 13.7886567,8.45686556 L14.7743094,8.45686556 C14.7743094,8.79758672 14.8601644,9.06123604 15.031877,9.24782144 C15.2035897,9.43440683 15.4462823,9.52769813 15.7599621,9.52769813 C16.0682336,9.52769813 16.3028139,9.4533355 16.46371,9.30460801 C16.6246061,9.15588053 16.7050529,8.95848155 16.7050529,8.71240515 Z"));
				// This path also ends in a Z, so it is closed like the first part, even though it
				// is built with the other argument set.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M9.64957425,11.38926 L12.6504791,14.8787307 C13.2705074,15.5997035 14.3124495,15.7844223 15.1425345,15.3205303 L16.3139255,14.6658998 C16.7347304,14.4307335 17.2634151,14.5292508 17.571274,14.9001995 L19.9072181,17.7148188 C20.2478636,18.1252731 20.2064036,18.7308366 19.8129954,19.0910338 C15.8477406,22.7215465 11.6874985,21.9129279 7.33226929,16.6651782 C3.01152285,11.4589778 2.74458802,7.19060675 6.5314648,3.86006495 L6.53148648,3.86008961 C6.9461842,3.49536475 7.57803104,3.53587576 7.94275589,3.95057348 C7.94906236,3.95774403 7.95526578,3.96500454 7.96136426,3.97235279 L10.2626581,6.74525251 C10.567083,7.11206345 10.5702788,7.6427566 10.2702937,8.01320733 L9.61166132,8.82655065 C9.00337766,9.5777184 9.01933599,10.656415 9.64957425,11.38926 Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Leads"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region CubeFolder Icon [Dynamic]
		/// <summary>
		/// Generates 'CubeFolder' icon.
		/// Change CubeFolder icon by modifying 'GetCubeFolderIcon()'.
		/// Reuse CubeFolder icon by calling 'this.GetCubeFolderIcon()' in your code.
		/// </summary>
		public PathIcon GetCubeFolderIcon() {
			PathIcon iconToReturn = base.CheckForIcon("CubeFolder");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// All four parts pass 0, true, Round and Bevel. The first three have the same
				// order and shape as GetCubeIcon (a closed six-point outline, a vertical segment,
				// then an open three-point line), drawn at smaller coordinates.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M17.916508, 12.240942L21.902395, 14.477416L21.902395, 19.509483L17.916508, 21.745956L13.681501, 19.509483L13.681501, 14.477416 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M17.8854325,17.1112335 L17.8854325,21.4598299"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M21.902395, 14.542357L17.916508, 16.993450L13.681501, 14.542357"));
				// This last path ends without a closing Z, so it stays open.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M11.3659898,19.3331539 L4.46151288,19.3331539 C3.72776035,19.3331539 3.13043029,18.758324 3.13043029,18.0519821 L3.13043029,6.0331069 C3.13043029,5.32676507 3.72776035,4.75193508 4.46151288,4.75193508 L10.0735894,4.75193508 L11.5328731,6.47039008 L19.3659898,6.47039008 C20.0999992,6.47039008 20.6968154,7.0449686 20.6968154,7.75156189 L20.6968154,11.0519821"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["CubeFolder"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region CubeHierarchy Icon [Dynamic]
		/// <summary>
		/// Generates 'CubeHierarchy' icon.
		/// Change CubeHierarchy icon by modifying 'GetCubeHierarchyIcon()'.
		/// Reuse CubeHierarchy icon by calling 'this.GetCubeHierarchyIcon()' in your code.
		/// </summary>
		public PathIcon GetCubeHierarchyIcon() {
			PathIcon iconToReturn = base.CheckForIcon("CubeHierarchy");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// All five parts pass 0, true, Round and Bevel. The first two are open lines, and
				// the last three are closed squares 4.8 units wide and tall. For example, 4.4 to
				// 9.2 across and 15.306906 to 20.106905 down.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M17.200001, 14.913956L17.200001, 12.172752L6.800000, 12.172752L6.800000, 14.913956"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12,9.24003618 L12,11.7400362"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M4.400000, 15.306906L9.200000, 15.306906L9.200000, 20.106905L4.400000, 20.106905 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M14.800000, 15.306906L19.600000, 15.306906L19.600000, 20.106905L14.800000, 20.106905 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M9.600000, 4.331757L14.400000, 4.331757L14.400000, 9.131757L9.600000, 9.131757 Z"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["CubeHierarchy"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region Cube Icon [Dynamic]
		/// <summary>
		/// Generates 'Cube' icon.
		/// Change Cube icon by modifying 'GetCubeIcon()'.
		/// Reuse Cube icon by calling 'this.GetCubeIcon()' in your code.
		/// </summary>
		public PathIcon GetCubeIcon() {
			PathIcon iconToReturn = base.CheckForIcon("Cube");
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// The first of three parts with the same order and structure as the cube parts in
				// GetCubeFolderIcon: a closed six-point outline, a vertical segment, and an open
				// three-point line.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12.243206, 2.892612L19.772106, 7.117064L19.772106, 16.622078L12.243206, 20.846529L4.243751, 16.622078L4.243751, 7.117064 Z"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12.1845091,12.0920522 L12.1845091,20.3060676"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M19.772106, 7.239731L12.243206, 11.869571L4.243751, 7.239731"));
				iconToReturn = new PathIcon(0, 24, pathList);
				_iconsByKey["Cube"] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

		#region CubeDimension Icon [Dynamic]
		/// <summary>
		/// Generates 'CubeDimension' icon.
		/// Change CubeDimension icon by modifying 'GetCubeDimensionIcon()'.
		/// Reuse CubeDimension icon by calling 'this.GetCubeDimensionIcon()' in your code.
		/// </summary>
		public PathIcon GetCubeDimensionIcon(string contextId) {
			// The key is CubeDimension followed by the theme Name, so the theme must be resolved
			// before the lookup, just as in the other getters that take a contextId.
			CPTheme t = ThemeManager.Theme(contextId);
			PathIcon iconToReturn = base.CheckForIcon("CubeDimension" + t.Name);
			if (iconToReturn == null) {
				CPList pathList = new CPList();
				// Reads TextTypeColor once, so the third part takes its value from the theme
				// resolved above.
				int textColor = t.TextTypeColor.Color;
				// This outline ends without a Z and stays open. Together with the next segment, it
				// passes 0 and true like the other parts that do not follow the theme.
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M3.751912, 6.998770L12.314812, 2.477053L20.373945, 6.998770L20.373945, 17.173269L12.314812, 21.695271"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M20.3738033,7.01509 L12.31467,11.9708733"));
				// The same five-point geometry is added twice in a row. First it is added with the
				// theme's text color and false, then with 0, true, Round and Bevel, so the list
				// holds both argument sets in that order.
				pathList.Add(new PathIconPart(textColor, false, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12.314727, 21.695299L3.751827, 17.173298L3.751827, 6.998798L12.314727, 11.971015L12.314727, 21.678865"));
				pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M12.314727, 21.695299L3.751827, 17.173298L3.751827, 6.998798L12.314727, 11.971015L12.314727, 21.678865"));
				iconToReturn = new PathIcon(0, 24, pathList);
				// Stored under the same CubeDimension-plus-Name key used for the lookup, so later
				// calls that resolve to a theme with this Name return this instance.
				_iconsByKey["CubeDimension" + t.Name] = iconToReturn;
			}
			return iconToReturn;
		}
		#endregion

	}
}
