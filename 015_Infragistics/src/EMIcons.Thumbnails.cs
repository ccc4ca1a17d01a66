/*
 * Builds vector icons from lists of path parts the first time each one is requested, then stores
 * the finished icon under a string key so later calls can return it. Every getter uses the same
 * steps. It asks CheckForIcon for its key, and only when that returns null does it fill a CPList
 * with PathIconPart entries, wrap the list in a PathIcon and store the result in _iconsByKey under
 * the same key. The thumbnail getters take two colour integers: they paint a background part in bg
 * and foreground shapes in secondary, and build their key from bg. The template and reset getters
 * take no arguments and use fixed keys.
 */
using System.Windows;

namespace Infragistics
{
	#region  === Class EMIcons

	public partial class EMIcons:
		PathIconsBase
		{
		#region Methods
		#region Public
		#region GetTemplateCollapsedIcon ------------------------------------------
		/// <summary>
		/// Gets icon representing template rows collapsed.
		/// </summary>
		/// <returns>A <see cref="PathIcon"/> instance containing data for the 'Template Collapsed' icon.</returns>
		public PathIcon GetTemplateCollapsedIcon(
		)
		{
			// This literal key must match the one written to _iconsByKey at the end of the block.
			// If the two drift apart, the lookup keeps returning null and a fresh icon is built on
			// every call.
			PathIcon newIcon = CheckForIcon("TemplateCollapsed");

			if ( newIcon == null )
			{
				// Four parts follow: one filled triangle passing false, then three parts passing
				// true with round caps and joins. Those three are a horizontal line and two
				// rectangles that share the edge at x 13.8654.
				CPList newParts = new CPList();

				// The vertices (7.25,14.25), (4.1149,18) and (1,14.25) put the apex below the flat
				// top edge, so the triangle points down. GetTemplateExpandedIcon replaces only
				// this part.
				newParts.Add(
					new PathIconPart(
						(int)0,
						false,
						"M7.25 14.25L4.1149 18L1 14.25H7.25Z"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)0,
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Round,
						"M14.0501 13.5H25.4422"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)0,
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Round,
						"M13.8654 8.55774V23.4422H10.5578V8.55774H13.8654Z"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)0,
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Round,
						"M13.8654 8.55774H25.4422V23.4422H13.8654"
					)
				);

				// The second argument is 32 here, while the thumbnail getters pass 25 and the
				// avatar and reset getters pass 24. The paths in this icon reach x 25.4422.
				newIcon = new PathIcon(
					(int)0,
					(int)32,
					newParts
				);

				// The icon is stored only after every part has been added, so the entry under this
				// key is a complete icon.
				_iconsByKey["TemplateCollapsed"] = newIcon;
			}

			return newIcon;
		}
		#endregion
		#region GetTemplateExpandedIcon ------------------------------------------
		/// <summary>
		/// Gets icon representing template rows expanded.
		/// </summary>
		/// <returns>A <see cref="PathIcon"/> instance containing data for the 'Template Expanded' icon.</returns>
		public PathIcon GetTemplateExpandedIcon(
		)
		{
			// This must be the same literal that is written to _iconsByKey below.
			PathIcon newIcon = CheckForIcon("TemplateExpanded");

			if ( newIcon == null )
			{
				CPList newParts = new CPList();

				// Only this part differs in shape from the collapsed icon. Its vertices (2,13),
				// (5.75,16.1351) and (2,19.25) form a triangle whose apex points right. The other
				// three parts repeat the collapsed paths, with 8.55777 in place of 8.55774.
				newParts.Add(
					new PathIconPart(
						(int)0,
						false,
						"M2 13L5.75 16.1351L2 19.25V13Z"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)0,
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Round,
						"M14.0501 13.5H25.4422"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)0,
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Round,
						"M13.8654 8.55777V23.4422H10.5578V8.55777H13.8654Z"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)0,
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Round,
						"M13.8654 8.55777H25.4422V23.4422H13.8654"
					)
				);

				newIcon = new PathIcon(
					(int)0,
					(int)32,
					newParts
				);

				// The icon is stored once all four parts are in the list.
				_iconsByKey["TemplateExpanded"] = newIcon;
			}

			return newIcon;
		}
		#endregion
		#region GetImgThumbIcon ------------------------------------------
		/// <summary>
		/// Gets icon representing an individual image/media.
		/// </summary>
		/// <param name="bg">The background color.</param>
		/// <param name="secondary">The secondary color.</param>
		/// <returns>A <see cref="PathIcon"/> instance containing data for the 'Img Thumb' icon.</returns>
		public PathIcon GetImgThumbIcon(
			int bg,
			int secondary
		)
		{
			// The key joins a fixed prefix with bg's decimal text, so bg 255 gives "ImgThumb255".
			// The secondary argument is not part of the key, so a later call with the same bg and
			// a different secondary gets whatever CheckForIcon returns for that key.
			string key = "ImgThumb" + bg;
			PathIcon newIcon = CheckForIcon(key);

			if ( newIcon == null )
			{
				CPList newParts = new CPList();

				// The same background string appears in the dashboard, URL and data source
				// thumbnails. It is always added first, ahead of the foreground parts.
				newParts.Add(
					new PathIconPart(
						(int)bg,
						false,
						"R0, 0, 25, 25, 2, 0"
					)
				);

				// This part ignores both arguments and always uses white, built by
				// ColorUtility.CreateColor(255, 255, 255).
				newParts.Add(
					new PathIconPart(
						ColorUtility.CreateColor( 255, 255, 255 ),
						false,
						"M19.7467 15.8945H6.1603C6.04855 15.8945 5.9139 15.7595 6.07274 15.5716L8.86637 12.763C8.94121 12.6849 9.06237 12.68 9.14332 12.7516L10.2157 13.6999C10.2928 13.7681 10.4079 13.767 10.4838 13.6973L14.4738 10.0336C14.5578 9.95654 14.6873 9.96435 14.7619 10.0515L19.8332 15.5687C20.0142 15.786 19.8584 15.8945 19.7467 15.8945Z"
					)
				);

				// This is the only part of the icon that uses secondary.
				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M11.5156 9.71154C11.5156 10.6564 10.7632 11.4228 9.83545 11.4228C8.90743 11.4228 8.15503 10.6564 8.15503 9.71154C8.15503 8.76633 8.90743 8 9.83545 8C10.7632 8 11.5156 8.76633 11.5156 9.71154Z"
					)
				);

				newIcon = new PathIcon(
					(int)0,
					(int)25,
					newParts
				);

				// The icon is stored under the bg-based key built above, not under a literal.
				_iconsByKey[key] = newIcon;
			}

			return newIcon;
		}
		#endregion
		#region GetDashboardThumbIcon ------------------------------------------
		/// <summary>
		/// Gets icon representing a dashboard in a list view.
		/// </summary>
		/// <param name="bg">The background color.</param>
		/// <param name="secondary">The secondary color.</param>
		/// <returns>A <see cref="PathIcon"/> instance containing data for the 'Dashboard Thumb' icon.</returns>
		public PathIcon GetDashboardThumbIcon(
			int bg,
			int secondary
		)
		{
			// The "dbThumb" prefix keeps these keys apart from other thumbnails built with the
			// same bg, so bg 3 gives "dbThumb3" rather than "ImgThumb3".
			string key = "dbThumb" + bg;
			PathIcon newIcon = CheckForIcon(key);

			if ( newIcon == null )
			{
				CPList newParts = new CPList();

				newParts.Add(
					new PathIconPart(
						(int)bg,
						false,
						"R0, 0, 25, 25, 2, 0"
					)
				);

				// Four bars follow, each 2.91331 wide (15.84681 minus 12.9335), drawn in
				// secondary. Their bottoms sit near y 20.06 and their tops differ: 9.35486,
				// 6.8739, 5.4375 and 15.1005.
				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M12.9335, 9.35486 L15.84681, 9.35486 L15.84681, 20.06246 L12.9335, 20.06246Z"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M9.1543, 6.8739 L12.06761, 6.8739 L12.06761, 20.0625 L9.1543, 20.0625Z"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M16.7126, 5.4375 L19.62591, 5.4375 L19.62591, 20.0625 L16.7126, 20.0625Z"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M5.37512, 15.1005 L8.28843, 15.1005 L8.28843, 20.06255 L5.37512, 20.06255Z"
					)
				);

				newIcon = new PathIcon(
					(int)0,
					(int)25,
					newParts
				);

				_iconsByKey[key] = newIcon;
			}

			return newIcon;
		}
		#endregion
		#region GetUrlThumbIcon ------------------------------------------
		/// <summary>
		/// Gets icon representing a URL in a list view.
		/// </summary>
		/// <param name="bg">The background color.</param>
		/// <param name="secondary">The secondary color.</param>
		/// <returns>A <see cref="PathIcon"/> instance containing data for the 'Url Thumb' icon.</returns>
		public PathIcon GetUrlThumbIcon(
			int bg,
			int secondary
		)
		{
			// The prefix "urlThumb" follows the same rule, so only bg distinguishes cached URL
			// icons.
			string key = "urlThumb" + bg;
			PathIcon newIcon = CheckForIcon(key);

			if ( newIcon == null )
			{
				CPList newParts = new CPList();

				newParts.Add(
					new PathIconPart(
						(int)bg,
						false,
						"R0, 0, 25, 25, 2, 0"
					)
				);

				// Each of the two link parts is a closed outline made of line and curve segments.
				// Like every foreground part in the thumbnail getters, both pass false and give no
				// cap or join values.
				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M12.0596 14.8545L12.0727 15.6044L12.0596 14.8545ZM8.42151 14.918L8.40842 14.1681L8.42151 14.918ZM8.33843 10.1588L8.32534 9.40889L8.33843 10.1588ZM13.6478 12.4464C13.6635 13.3465 12.9466 14.0889 12.0465 14.1046L12.0727 15.6044C13.8011 15.5742 15.1777 14.1487 15.1475 12.4203L13.6478 12.4464ZM12.0465 14.1046L8.40842 14.1681L8.4346 15.6679L12.0727 15.6044L12.0465 14.1046ZM8.40842 14.1681C7.50841 14.1838 6.76597 13.4669 6.75026 12.5668L5.25048 12.593C5.28065 14.3214 6.70633 15.698 8.4346 15.6679L8.40842 14.1681ZM6.75026 12.5668C6.73454 11.6667 7.45152 10.9244 8.35152 10.9087L8.32534 9.40889C6.59708 9.43906 5.22031 10.8646 5.25048 12.593L6.75026 12.5668ZM8.35152 10.9087L11.0001 10.8624L10.9739 9.36266L8.32534 9.40889L8.35152 10.9087Z"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M13.7775 10.0639L13.7644 9.31399L13.7775 10.0639ZM17.4156 10.0004L17.4287 10.7503L17.4156 10.0004ZM17.4987 14.7596L17.4856 14.0097L17.4987 14.7596ZM12.1893 12.4719C12.1736 11.5718 12.8906 10.8295 13.7906 10.8138L13.7644 9.31399C12.0362 9.34415 10.6594 10.7697 10.6896 12.4981L12.1893 12.4719ZM13.7906 10.8138L17.4287 10.7503L17.4025 9.25048L13.7644 9.31399L13.7906 10.8138ZM17.4287 10.7503C18.3288 10.7345 19.0711 11.4514 19.0869 12.3515L20.5866 12.3254C20.5565 10.5969 19.1309 9.22031 17.4025 9.25048L17.4287 10.7503ZM19.0869 12.3515C19.1026 13.2516 18.3857 13.994 17.4856 14.0097L17.5118 15.5095C19.2402 15.4793 20.6168 14.0538 20.5866 12.3254L19.0869 12.3515ZM17.4856 14.0097L14.837 14.0559L14.8632 15.5557L17.5118 15.5095L17.4856 14.0097Z"
					)
				);

				newIcon = new PathIcon(
					(int)0,
					(int)25,
					newParts
				);

				_iconsByKey[key] = newIcon;
			}

			return newIcon;
		}
		#endregion
		#region GetAvatarThumbIcon ------------------------------------------
		/// <summary>
		/// Gets icon representing an avatar.
		/// </summary>
		/// <param name="bg">The background color.</param>
		/// <param name="secondary">The secondary color.</param>
		/// <returns>A <see cref="PathIcon"/> instance containing data for the 'Avatar Thumb' icon.</returns>
		public PathIcon GetAvatarThumbIcon(
			int bg,
			int secondary
		)
		{
			// The "avatar" prefix plus bg forms the key, so secondary again plays no part in the
			// lookup.
			string key = "avatar" + bg;
			PathIcon newIcon = CheckForIcon(key);

			if ( newIcon == null )
			{
				CPList newParts = new CPList();

				// Unlike the other thumbnails, the background here is a circle path of radius 12
				// centred on (12, 12). The PathIcon below gets 24 rather than 25.
				newParts.Add(
					new PathIconPart(
						(int)bg,
						false,
						"M24 12C24 18.6274 18.6274 24 12 24C5.37263 24 0 18.6274 0 12C0 5.37263 5.37263 0 12 0C18.6274 0 24 5.37263 24 12"
					)
				);

				// Both foreground parts use secondary: a shape along the lower edge of the circle
				// here, and a circle of radius 5.5 centred near (12, 8.57) next.
				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M21.5 19.3507C21.2963 17.4745 19.6703 16 17.7108 16H6.28924C4.32941 16 2.70372 17.4742 2.5 19.3507C4.67465 22.1748 8.11999 24 12 24C15.8797 24 19.3254 22.1748 21.5 19.3507"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M17.5 8.56958C17.5 11.6069 15.0376 14.0696 11.9998 14.0696C8.9624 14.0696 6.5 11.6069 6.5 8.56958C6.5 5.53225 8.9624 3.06958 11.9998 3.06958C15.0376 3.06958 17.5 5.53225 17.5 8.56958"
					)
				);

				newIcon = new PathIcon(
					(int)0,
					(int)24,
					newParts
				);

				_iconsByKey[key] = newIcon;
			}

			return newIcon;
		}
		#endregion
		#region GetDataSourceThumbIcon ------------------------------------------
		/// <summary>
		/// Gets icon representing a data source.
		/// </summary>
		/// <param name="bg">The background color.</param>
		/// <param name="secondary">The secondary color.</param>
		/// <returns>A <see cref="PathIcon"/> instance containing data for the 'Data Source Thumb' icon.</returns>
		public PathIcon GetDataSourceThumbIcon(
			int bg,
			int secondary
		)
		{
			// The key is the prefix "datasourceThumbnail" followed by bg's decimal text.
			string key = "datasourceThumbnail" + bg;
			PathIcon newIcon = CheckForIcon(key);

			if ( newIcon == null )
			{
				CPList newParts = new CPList();

				newParts.Add(
					new PathIconPart(
						(int)bg,
						false,
						"R0, 0, 25, 25, 2, 0"
					)
				);

				// A closed body spans x 5.375 to 19.625, and the two parts after it are open
				// curves across the same width at y 7.59 and 12.5. All three use secondary.
				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M5.375 7.47059C5.375 6.31323 8.56497 5.375 12.5 5.375C16.435 5.375 19.625 6.31323 19.625 7.47059V17.5294C19.625 18.6868 16.435 19.625 12.5 19.625C8.56497 19.625 5.375 18.6868 5.375 17.5294V7.47059Z"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M19.625 7.59009C19.625 8.74745 16.435 9.68568 12.5 9.68568C8.56497 9.68568 5.375 8.74745 5.375 7.59009V7.59009"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)secondary,
						false,
						"M19.625 12.5C19.625 13.6574 16.435 14.5956 12.5 14.5956C8.56497 14.5956 5.375 13.6574 5.375 12.5V12.5"
					)
				);

				newIcon = new PathIcon(
					(int)0,
					(int)25,
					newParts
				);

				_iconsByKey[key] = newIcon;
			}

			return newIcon;
		}
		#endregion
		#region GetResetToDefaultViewIcon ------------------------------------------
		/// <summary>
		/// Gets icon representing resetting the viewer to the previously designated default view.
		/// </summary>
		/// <returns>A <see cref="PathIcon"/> instance containing data for the 'Reset To Default View' icon.</returns>
		public PathIcon GetResetToDefaultViewIcon(
		)
		{
			// The fixed key means there is one cached instance whatever the caller's state, since
			// this getter takes no colours.
			PathIcon newIcon = CheckForIcon("ResetToDefaultView");

			if ( newIcon == null )
			{
				CPList newParts = new CPList();

				// All three parts pass 0 as colour, together with true and round caps and joins,
				// like the template icons. Nothing depends on caller arguments.
				newParts.Add(
					new PathIconPart(
						(int)0,
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Round,
						"M12.9638 14.2504H11.0362C10.6441 14.2504 10.3263 14.5635 10.3263 14.9575V18.578H5.30518V11.1002C5.30518 10.7062 5.55557 10.2007 5.86445 9.96045L11.4407 5.62339C11.7457 5.38616 12.2504 5.38315 12.5592 5.62339L16.87 8.97618"
					)
				);

				newParts.Add(
					new PathIconPart(
						(int)0,
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Round,
						"M17.8057 13.3192C19.1004 12.9849 20.5296 13.3993 21.4371 14.4987C22.6852 16.012 22.47 18.2506 20.9562 19.4987C19.4429 20.7472 17.2043 20.532 15.9558 19.0187C15.4758 18.4362 15.212 17.7463 15.1561 17.0468"
					)
				);

				// This is a short open polyline of two segments that meet at (16.6526, 13.3916).
				newParts.Add(
					new PathIconPart(
						(int)0,
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Round,
						"M18.5974 15.4661L16.6526 13.3916L18.5974 11.3037"
					)
				);

				newIcon = new PathIcon(
					(int)0,
					(int)24,
					newParts
				);

				// The icon is stored under the same literal that was passed to CheckForIcon above.
				_iconsByKey["ResetToDefaultView"] = newIcon;
			}

			return newIcon;
		}
		#endregion
		#endregion
		#endregion
	}

	#endregion
}
