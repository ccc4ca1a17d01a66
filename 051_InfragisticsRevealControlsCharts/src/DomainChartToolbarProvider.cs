/*
 * Builds the toolbar action tree for a DomainChart and carries out the commands those actions
 * raise. GetDesiredToolbarActions takes the host's actions and may append a menu of label-field
 * and value-field checkbox lists. It then walks the whole tree recursively so each checkbox
 * matches the chart's current settings. OnToolCommandExecuting routes a command id to a handler
 * that writes chart properties, and sets CommandInProgress meanwhile so OnTargetPropertyChanged
 * does not echo those writes back through CommandChanged. The two property sets filled while
 * building the field menu are read again when a field is unchecked, so a menu build must come
 * before the field commands.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// One row of a field checkbox list: key is the property name and serves as the row's primary
	/// key, label is the shown text, and isSelected drives the check mark, matching the member
	/// paths set in GetDesiredToolbarActions.
	/// </summary>
	[System.Runtime.CompilerServices.DontHideAttribute]
	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	internal class DomainChartCheckboxListItem
	{
		[System.Runtime.CompilerServices.ClientNameAttribute("key")]
		public string key { get; set; }

		[System.Runtime.CompilerServices.ClientNameAttribute("isSelected")]
		public bool isSelected { get; set; }

		[System.Runtime.CompilerServices.ClientNameAttribute("label")]
		public string label { get; set; }
	}
	
	/// <summary>
	/// Subclasses can extend the behaviour through the virtual ConfigureActionStateOverride,
	/// OnTargetPropertyChangedOverride and OnGridCommand hooks.
	/// </summary>
	[System.Runtime.CompilerServices.TSImportModuleAttribute("igniteui-core/type", "TypeRegistrar")]
	internal class DomainChartToolbarProvider : IDomainChartToolbarProvider
	{
		/// <summary>
		/// Holds (property name, display label) pairs loaded by the chart's data adapter; tuples
		/// compare by value, so each pair is held at most once, and the set lives on between calls
		/// for OnAxisFieldCommand to read.
		/// </summary>
		private HashSet<Tuple<string, string>> _labelProperties = new HashSet<Tuple<string, string>>();
		private HashSet<Tuple<string, string>> _valueProperties = new HashSet<Tuple<string, string>>();

		/// <summary>
		/// True only while OnToolCommandExecuting runs; OnTargetPropertyChanged reads it to skip
		/// notifications caused by the toolbar's own command.
		/// </summary>
		protected bool CommandInProgress { get; set; }
		
		public object Container { get; set; }
		
		/// <summary>
		/// Receives toolbar state updates; NotifyCommandChanged does nothing while this is null.
		/// </summary>
		public Action<ToolCommandStateChanged> CommandChanged { get; set; }

		/// <summary>
		/// Returns infos itself when the chart has no ItemsSource or the platform lacks a checkbox
		/// list; otherwise returns a new array one longer, with the field menu last. Either way the
		/// action objects, nested ones included, have their state set in place.
		/// </summary>
		public ToolActionInfo[] GetDesiredToolbarActions(DomainChart target, ToolActionInfo[] infos)
		{
			ToolActionInfo[] actions;

			if ( target.ItemsSource != null && NativeUIComponent.SupportsComponent( NativeUIComponentBuiltInType.CheckBoxList, 0 ) )
			{
				// Host actions keep their positions; only the final slot is filled with the new
				// menu.
				actions = new ToolActionInfo[infos.Length + 1];

				for(int i = 0; i < infos.Length; i++)
					actions[i] = infos[i];

				ToolActionGroupHeaderInfo axisFieldLabelHeader = new ToolActionGroupHeaderInfo();
				axisFieldLabelHeader.Name = "AxisFieldLabelHeader";
				axisFieldLabelHeader.Title = "Label Fields";

				ToolActionCheckboxListInfo axisFieldLabels = new ToolActionCheckboxListInfo();
				axisFieldLabels.Name = "AxisFieldLabel";

				ToolActionGroupHeaderInfo axisFieldValueHeader = new ToolActionGroupHeaderInfo();
				axisFieldValueHeader.Name = "AxisFieldValueHeader";
				axisFieldValueHeader.Title = "Value Fields";

				ToolActionCheckboxListInfo axisFieldValues = new ToolActionCheckboxListInfo();
				axisFieldValues.Name = "AxisFieldValue";

				// A null include list means no filtering, so every field starts checked.
				// Exclusions only trim an existing include list; for example Included {A,B,C} with
				// Excluded {B} checks A and C and leaves B unchecked.
				HashSet<string> included = (target.IncludedProperties == null) ? null : new HashSet<string>(target.IncludedProperties);

				if ( included != null && target.ExcludedProperties != null && 0 < target.ExcludedProperties.Length )
				{
					foreach( var exclude in new HashSet<string>(target.ExcludedProperties) )
					{
						if ( included.Contains(exclude) )
							included.Remove(exclude);
					}
				}

				// Fills the shared sets that the uncheck path of OnAxisFieldCommand later uses to
				// build an explicit include list.
				target.DataAdapter.LoadProperties(_labelProperties, _valueProperties);

				int i1 = 0;
				int i2 = 0;

				// Sized from the set's count, with i1 filling it in the set's enumeration order.
				var tempArray = new DomainChartCheckboxListItem[_labelProperties.Count];

				foreach( var item in _labelProperties )
				{
					tempArray[i1] = new DomainChartCheckboxListItem() 
					{
						key = item.Item1,
						label = item.Item2,
						isSelected = (included == null || included.Contains(item.Item1))
					};

					i1++;
				}

				axisFieldLabels.ItemsSource = tempArray;
				// These paths name the DomainChartCheckboxListItem members; keying rows on "key"
				// identifies each by property name rather than its label.
				axisFieldLabels.DataMemberPath = "label";
				axisFieldLabels.SelectedMemberPath = "isSelected";
				axisFieldLabels.PrimaryKey = new string[] { "key" };

				// The array variable is reused for the value list, with its own counter i2
				// starting at zero.
				tempArray = new DomainChartCheckboxListItem[_valueProperties.Count];

				foreach( var item in _valueProperties )
				{
					tempArray[i2] = new DomainChartCheckboxListItem() 
					{
						key = item.Item1,
						label = item.Item2,
						isSelected = (included == null || included.Contains(item.Item1))
					};

					i2++;
				}

				axisFieldValues.ItemsSource = tempArray;
				axisFieldValues.DataMemberPath = "label";
				axisFieldValues.SelectedMemberPath = "isSelected";
				axisFieldValues.PrimaryKey = new string[] { "key" };
				
				ToolActionIconMenuInfo axisFieldMenus = new ToolActionIconMenuInfo();
				axisFieldMenus.Name = "AxisFieldMenu";
				axisFieldMenus.IconName = "analyze-valuelabels-showlast";
				axisFieldMenus.IconCollectionName = "ChartToolbarIcons";
				// The menu lists a header followed by its checkbox list, labels first and values
				// second.
				axisFieldMenus.Actions = new ToolActionInfo[] { axisFieldLabelHeader, axisFieldLabels, axisFieldValueHeader, axisFieldValues };

				actions[infos.Length] = axisFieldMenus;
			}
			else
			{
				actions = infos;
			}

			// Covers appended and host actions alike, nested children included.
			for(int i = 0; i < actions.Length; i++)
				ConfigureActionState(target, actions[i]);

			return actions;
		}

		/// <summary>
		/// Depth-first: children are configured before the node itself, and because recursion
		/// re-enters this whole method the override hook runs for every node. Actions with the
		/// names below must be ToolActionCheckboxInfo, since the casts throw otherwise.
		/// </summary>
		private void ConfigureActionState(DomainChart target, ToolActionInfo info)
		{
			if (info.Actions != null && 0 < info.Actions.Length)
			{

				int length = info.Actions.Length;
				for (int i = 0; i < length; i++)
				{
					ConfigureActionState(target, info.Actions[i]);
				}
			}

			String name = info.Name;

			switch (name)
			{
				case "ShowCrosshairs":
					((ToolActionCheckboxInfo)info).IsChecked = target.CrosshairsDisplayMode != CrosshairsDisplayMode.None;
					break;
				case "ShowGridlines":
					((ToolActionCheckboxInfo)info).IsChecked = target.AutoCalloutsVisible;
					break;
				case "ShowValueLabels":
					((ToolActionCheckboxInfo)info).IsChecked = target.AutoCalloutsVisible;
					break;
				case "ShowLastValueLabel":
					((ToolActionCheckboxInfo)info).IsChecked = target.FinalValueAnnotationsVisible;
					break;
				// Value-line cases only ever set IsChecked to true when a matching mode is found;
				// with no match or a null ValueLines the checkbox keeps whatever value it already
				// had.
				case "MinValue":
					if (target.ValueLines != null)
					{
						ToolActionCheckboxInfo checkboxInfo = (ToolActionCheckboxInfo)((ToolActionInfo)info);
						int length = target.ValueLines.Count;
						for (int i = 0; i < length; i++)
						{
							if (target.ValueLines[i] == ValueLayerValueMode.GlobalMinimum)
							{
								checkboxInfo.IsChecked = true;
								break;
							}
						}
					}
					break;
				case "MaxValue":
					if (target.ValueLines != null)
					{
						ToolActionCheckboxInfo checkboxInfo = (ToolActionCheckboxInfo)((ToolActionInfo)info);
						int length = target.ValueLines.Count;
						for (int i = 0; i < length; i++)
						{
							if (target.ValueLines[i] == ValueLayerValueMode.GlobalMaximum)
							{
								checkboxInfo.IsChecked = true;
								break;
							}
						}
					}
					break;
				case "Average":
					if (target.ValueLines != null)
					{
						ToolActionCheckboxInfo checkboxInfo = (ToolActionCheckboxInfo)((ToolActionInfo)info);
						int length = target.ValueLines.Count;
						for (int i = 0; i < length; i++)
						{
							if (target.ValueLines[i] == ValueLayerValueMode.GlobalAverage)
							{
								checkboxInfo.IsChecked = true;
								break;
							}
						}
					}
					break;
				// Matches ValueLayerValueMode.Average, distinct from GlobalAverage, which the
				// "Average" case looks for.
				case "SeriesAvg":
					if (target.ValueLines != null)
					{
						ToolActionCheckboxInfo checkboxInfo = (ToolActionCheckboxInfo)((ToolActionInfo)info);
						int length = target.ValueLines.Count;
						for (int i = 0; i < length; i++)
						{
							if (target.ValueLines[i] == ValueLayerValueMode.Average)
							{
								checkboxInfo.IsChecked = true;
								break;
							}
						}
					}
					break;
			}

			// Runs after the built-in cases so a subclass can overwrite their result.
			ConfigureActionStateOverride(target, info);
		}

		protected virtual void ConfigureActionStateOverride(DomainChart target, ToolActionInfo info)
		{
		}

		/// <summary>
		/// Returns None for every command except CopyAsImage, which reports Async because its
		/// result arrives later through OnImageCaptured. Unknown ids change nothing and return
		/// None.
		/// </summary>
		public ToolCommandExecutionState OnToolCommandExecuting(DomainChart target, ToolCommand command)
		{
			this.CommandInProgress = true;
			ToolCommandExecutionState state = ToolCommandExecutionState.None;

			switch (command.CommandId)
			{
				case "ZoomReset":
					OnZoomResetCommand(target, command);
					break;
				case "ZoomIn":
					OnZoomInCommand(target, command);
					break;
				case "ZoomOut":
					OnZoomOutCommand(target, command);
					break;
				case "ShowCrosshairs":
					OnCrosshairsCommand(target, command);
					break;
				case "ShowGridlines":
					OnGridCommand(target, command);
					break;
				case "MaxValue":
					OnMaxValueCommand(target, command);
					break;
				case "MinValue":
					OnMinValueCommand(target, command);
					break;
				case "Average":
					OnAvgValueCommand(target, command);
					break;
				case "Exponential":
					OnExponentialCommand(target, command);
					break;
				case "Linear":
					OnLinearCommand(target, command);
					break;
				case "Logarithmic":
					OnLogarithmicCommand(target, command);
					break;
				case "NoTrends":
					OnNoTrendsCommand(target, command);
					break;
				case "SeriesAvg":
					OnSeriesAvgCommand(target, command);
					break;
				case "ShowValueLabels":
					OnShowValueLabels(target, command);
					break;
				case "ShowLastValueLabel":
					OnShowLastValueLabel(target, command);
					break;
				case "CopyAsImage":
				{
					OnCopyAsImage(target, command);
					state = ToolCommandExecutionState.Async;
					break;
				}
				case "AxisFieldLabel":
					OnAxisFieldLabelCommand( target, command );
					break;
				case "AxisFieldValue":
					OnAxisFieldValueCommand( target, command );
					break;
			}

			this.CommandInProgress = false;

			return state;
		}

		/// <summary>
		/// Only three chart properties are echoed to the toolbar, and only when no toolbar command
		/// is running; the override hook is called in every case, including during a command.
		/// </summary>
		public void OnTargetPropertyChanged(DomainChart target, String propertyName, Object oldValue, Object newValue)
		{
			if (!this.CommandInProgress)
			{
				switch (propertyName)
				{
					case "CrosshairsDisplayMode":
						if (target.CrosshairsDisplayMode == CrosshairsDisplayMode.None)
						{
							NotifyCommandChanged("ShowCrosshairs", ToolCommandStateType.IsChecked, false);
						}
						else
						{
							NotifyCommandChanged("ShowCrosshairs", ToolCommandStateType.IsChecked, true);
						}

						break;
					case "AutoCalloutsVisible":
						NotifyCommandChanged("ShowValueLabels", ToolCommandStateType.IsChecked, target.AutoCalloutsVisible);
						break;
					case "FinalValueAnnotationsVisible":
						NotifyCommandChanged("ShowLastValueLabel", ToolCommandStateType.IsChecked, target.FinalValueAnnotationsVisible);
						break;
				}
			}

			OnTargetPropertyChangedOverride(target, propertyName, oldValue, newValue);
		}

		protected virtual void OnTargetPropertyChangedOverride(DomainChart target, String propertyName, Object oldValue, Object newValue)
		{
		}

		/// <summary>
		/// Wraps the id, state kind and value into one ToolCommandStateChanged for the callback.
		/// </summary>
		protected void NotifyCommandChanged(String commandId, ToolCommandStateType stateType, Object state)
		{
			if (this.CommandChanged != null)
			{
				ToolCommandStateChanged commandChanged = new ToolCommandStateChanged()
				{
					CommandId = commandId,
					StateType = stateType,
					State = state
				};

				CommandChanged(commandChanged);
			}
		}

		/// <summary>
		/// Returns the IsChecked argument only when the command id equals desiredCommand; a
		/// different id or a missing IsChecked argument gives false. For example a "Linear" command
		/// with IsChecked=true gives true for "Linear" and false for "Exponential". The value is
		/// unboxed as bool, so a non-bool value throws.
		/// </summary>
		protected bool IsCommandEnabled(ToolCommand command, String desiredCommand)
		{
			if (command.CommandId == desiredCommand)
			{
				ToolCommandArgument[] arguments = command.ArgumentsList;
				int length = arguments.Length;
				for (int i = 0; i < length; i++)
				{
					ToolCommandArgument argument = arguments[i];
					if (argument.ArgumentName == "IsChecked")
					{
						return (Boolean)((Object)argument.Value);
					}
				}
			}

			return false;
		}

		/// <summary>
		/// Checking turns on automatic crosshairs and their annotation; unchecking only sets the
		/// mode to None and leaves the annotation flag as it was.
		/// </summary>
		private void OnCrosshairsCommand(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "ShowCrosshairs"))
			{
				target.CrosshairsDisplayMode = CrosshairsDisplayMode.Auto;
				target.CrosshairsAnnotationEnabled = true;
			}
			else
			{
				target.CrosshairsDisplayMode = CrosshairsDisplayMode.None;
			}
		}

		/// <summary>
		/// Empty here: the gridlines command only has an effect through a subclass override.
		/// </summary>
		protected virtual void OnGridCommand(DomainChart target, ToolCommand command)
		{
		}

		/// <summary>
		/// TrendLineType holds one value, so checking one trend type replaces any other, and
		/// unchecking any of them clears the trend line whatever type is active.
		/// </summary>
		private void OnExponentialCommand(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "Exponential"))
			{
				target.TrendLineType = TrendLineType.ExponentialFit;
			}
			else
			{
				target.TrendLineType = TrendLineType.None;
			}
		}

		private void OnLinearCommand(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "Linear"))
			{
				target.TrendLineType = TrendLineType.LinearFit;
			}
			else
			{
				target.TrendLineType = TrendLineType.None;
			}
		}

		private void OnLogarithmicCommand(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "Logarithmic"))
			{
				target.TrendLineType = TrendLineType.LogarithmicFit;
			}
			else
			{
				target.TrendLineType = TrendLineType.None;
			}
		}

		/// <summary>
		/// Checking clears the trend line; unchecking does nothing.
		/// </summary>
		private void OnNoTrendsCommand(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "NoTrends"))
			{
				target.TrendLineType = TrendLineType.None;
			}
		}

		/// <summary>
		/// ValueLines and ValueLinesBrushes are parallel lists sharing indexes, so each add appends
		/// a pair and each removal drops both entries at the same index. Checking twice adds two
		/// pairs; unchecking removes every GlobalMaximum pair.
		/// </summary>
		private void OnMaxValueCommand(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "MaxValue"))
			{
				if (target.ValueLines == null)
				{
					target.ValueLines = new ValueModeCollection();
				}
				if (target.ValueLinesBrushes == null)
				{
					target.ValueLinesBrushes = new BrushCollection();
				}

				target.ValueLines.Add(ValueLayerValueMode.GlobalMaximum);
				// A fully opaque (alpha 255) fixed brush for this line kind.
				target.ValueLinesBrushes.Add(BrushUtil.FromArgb(255, 99, 208, 0));
			}
			else
			{
                for (int i = 0; i < target.ValueLines.Count; i++)
                {
					if(target.ValueLines[i] == ValueLayerValueMode.GlobalMaximum)
                    {
						target.ValueLines.RemoveAt(i);
						target.ValueLinesBrushes.RemoveAt(i);
						// Steps back so the item shifted into slot i is tested next; for example
						// [Max, Max, Min] removes at 0 twice and leaves [Min].
						i--;
                    }
                }
			}
		}

		/// <summary>
		/// Same paired add and remove pattern as OnMaxValueCommand, for GlobalMinimum with its own
		/// fixed brush.
		/// </summary>
		private void OnMinValueCommand(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "MinValue"))
			{
				if (target.ValueLines == null)
				{
					target.ValueLines = new ValueModeCollection();
				}
				if (target.ValueLinesBrushes == null)
				{
					target.ValueLinesBrushes = new BrushCollection();
				}
				target.ValueLines.Add(ValueLayerValueMode.GlobalMinimum);
				target.ValueLinesBrushes.Add(BrushUtil.FromArgb(255, 246, 93, 80));
			}
			else
			{
				for (int i = 0; i < target.ValueLines.Count; i++)
				{
					if (target.ValueLines[i] == ValueLayerValueMode.GlobalMinimum)
					{
						target.ValueLines.RemoveAt(i);
						target.ValueLinesBrushes.RemoveAt(i);
						i--;
					}
				}
			}
		}

		/// <summary>
		/// Same paired pattern for GlobalAverage, the chart-wide average line.
		/// </summary>
		private void OnAvgValueCommand(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "Average"))
			{
				if (target.ValueLines == null)
				{
					target.ValueLines = new ValueModeCollection();
				}
				if (target.ValueLinesBrushes == null)
				{
					target.ValueLinesBrushes = new BrushCollection();
				}
				target.ValueLines.Add(ValueLayerValueMode.GlobalAverage);
				target.ValueLinesBrushes.Add(BrushUtil.FromArgb(255, 248, 173, 118));
			}
			else
			{
				for (int i = 0; i < target.ValueLines.Count; i++)
				{
					if (target.ValueLines[i] == ValueLayerValueMode.GlobalAverage)
					{
						target.ValueLines.RemoveAt(i);
						target.ValueLinesBrushes.RemoveAt(i);
						i--;
					}
				}
			}
		}

		private void OnSeriesAvgCommand(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "SeriesAvg"))
			{
				if (target.ValueLines == null)
				{
					target.ValueLines = new ValueModeCollection();
				}

				if (target.ValueLinesBrushes == null)
				{
					target.ValueLinesBrushes = new BrushCollection();
				}

				// The line is added with an empty brush slot so that the paired RemoveAt on
				// brushes in the other commands keeps both lists sharing indexes.
				target.ValueLines.Add(ValueLayerValueMode.Average);
				target.ValueLinesBrushes.Add(null);
			}
			else
			{
				for (int i = 0; i < target.ValueLines.Count; i++)
				{
					if (target.ValueLines[i] == ValueLayerValueMode.Average)
					{
						target.ValueLines.RemoveAt(i);
						// The brush list may be null or shorter here, so its removal is guarded
						// while the value line is removed regardless.
						if (target.ValueLinesBrushes != null && i < target.ValueLinesBrushes.Count)
						{
							target.ValueLinesBrushes.RemoveAt(i);
						}
						i--;
					}
				}
			}
		}

		private void OnShowValueLabels(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "ShowValueLabels"))
			{
				target.AutoCalloutsVisible = true;
			}
			else
			{
				target.AutoCalloutsVisible = false;
			}
		}

		/// <summary>
		/// Checking also turns on axis-annotation collision avoidance; unchecking leaves that
		/// setting as it was.
		/// </summary>
		private void OnShowLastValueLabel(DomainChart target, ToolCommand command)
		{
			if (IsCommandEnabled(command, "ShowLastValueLabel"))
			{
				target.FinalValueAnnotationsVisible = true;
				target.ShouldAvoidAxisAnnotationCollisions = true;
			}
			else
			{
				target.FinalValueAnnotationsVisible = false;
			}
		}

		/// <summary>
		/// Holds the copy command until its image arrives; a single field, so a second capture
		/// started before the first finishes overwrites it.
		/// </summary>
		ToolCommand _pendingCaptureCommand = null;

		private void OnCopyAsImage(DomainChart target, ToolCommand command)
		{
			_pendingCaptureCommand = command;

			CaptureImageSettings captureSettings = new CaptureImageSettings();
			captureSettings.AddToClipboard = true;
			captureSettings.Format = CaptureImageFormat.Png;
			// Attached before the capture starts, so the handler is in place even if the event is
			// raised during CaptureImage.
			target.DataChart.ImageCaptured += OnImageCaptured;
			target.DataChart.CaptureImage(captureSettings);
		}

		private void OnAxisFieldLabelCommand( DomainChart target, ToolCommand command )
		{
			OnAxisFieldCommand( target, command, "AxisFieldLabel" );
		}

		private void OnAxisFieldValueCommand( DomainChart target, ToolCommand command )
		{
			OnAxisFieldCommand( target, command, "AxisFieldValue" );
		}

		/// <summary>
		/// Needs exactly three arguments, else it returns without change; the third argument's
		/// Value is an object array whose first element is the field name. included and excluded
		/// record whether that name is already in each list.
		/// </summary>
		private void OnAxisFieldCommand( DomainChart target, ToolCommand command, string commandName )
		{
			if ( 3 != command.ArgumentsList.Length )
			{
				return;
			}

			var fieldName = (string)(((object[])command.ArgumentsList[2].Value)[0]);
			bool included  = false;
			bool excluded = false;

			if ( null != target.IncludedProperties )
			{
				foreach ( var include in target.IncludedProperties )
				{
					if ( include == fieldName )
					{
						included = true;
						break;
					}
				}
			}

			if ( null != target.ExcludedProperties )
			{
				foreach ( var exclude in target.ExcludedProperties )
				{
					if ( exclude == fieldName )
					{
						excluded = true;
						break;
					}
				}
			}

			if ( IsCommandEnabled( command, commandName) )
			{
				// A null IncludedProperties already shows every field, so nothing is added then.
				if ( false == included && null != target.IncludedProperties )
				{
					// Copies the list into an array one longer and puts the field at the end.
					var newIncluded = new string[target.IncludedProperties.Length + 1];

					for ( int i = 0; i < target.IncludedProperties.Length; i++ )
					{
						newIncluded[i] = target.IncludedProperties[i];
					}

					newIncluded[target.IncludedProperties.Length] = fieldName;
					target.IncludedProperties = newIncluded;
				}

				if ( excluded )
				{
					// excluded is true, so the single entry must be this field and the list
					// becomes empty.
					if ( 1 == target.ExcludedProperties.Length )
					{
						target.ExcludedProperties = new string[0];
					}
					else
					{
						// Copies every entry but the field; for example [A, B, C] without B: A is
						// copied, B is skipped by stepping i back, C is copied, giving [A, C].
						var newExcluded = new string[target.ExcludedProperties.Length - 1];
						int oldIndex = -1;

						for ( int i = 0; i < newExcluded.Length; i++ )
						{
							oldIndex++;

							if ( target.ExcludedProperties[oldIndex] == fieldName )
							{
								i--;
								continue;
							}

							newExcluded[i] = target.ExcludedProperties[oldIndex];
						}

						target.ExcludedProperties = newExcluded;
					}
				}
			}
			else 
			{
				// With no include list every field is shown, so unchecking one turns that into an
				// explicit list of all known fields but this one. For example labels {Name} and
				// values {Sales, Cost}, unchecking Cost, gives ["Name", "Sales"]. The array leaves
				// room for all but one entry, so the field must appear exactly once across the two
				// sets.
				if ( null == target.IncludedProperties || 0 == target.IncludedProperties.Length )
				{
					if ( 1 < _labelProperties.Count + _valueProperties.Count )
					{
						var labelsString = new string[_labelProperties.Count + _valueProperties.Count - 1];
						int labelsInd = 0;

						foreach( var item in _labelProperties )
						{
							if ( item.Item1 != fieldName )
							{
								labelsString[labelsInd] = item.Item1;
								labelsInd++;
							}
						}

						foreach( var item in _valueProperties )
						{
							if ( item.Item1 != fieldName )
							{
								labelsString[labelsInd] = item.Item1;
								labelsInd++;
							}
						}

						target.IncludedProperties = labelsString;
						// The new list already leaves the field out, so the removal step below is
						// skipped.
						return;
					}
				}

				// Removes the field from an existing include list by the same skip-and-copy loop
				// used for the exclude list.
				if ( included )
				{
					if ( 1 == target.IncludedProperties.Length )
					{
						target.IncludedProperties = new string[0];
					}
					else
					{
						var newIncluded = new string[target.IncludedProperties.Length - 1];
						int oldIndex = -1;

						for ( int i = 0; i < newIncluded.Length; i++ )
						{
							oldIndex++;
							
							if ( target.IncludedProperties[oldIndex] == fieldName )
							{
								i--;
								continue;
							}

							newIncluded[i] = target.IncludedProperties[oldIndex];
						}

						target.IncludedProperties = newIncluded;
					}
				}
			}
		}

		/// <summary>
		/// Writes the Base64 image into the pending command's first argument, detaches itself so
		/// later captures do not call it again, then passes the command to the chart's
		/// CommandCompleted to finish the Async command.
		/// </summary>
		private void OnImageCaptured(Object sender, ImageCapturedEventArgs args)
		{
			this._pendingCaptureCommand.ArgumentsList[0].Value = args.Base64Data;
			var src = (SeriesViewer)sender;
			src.ImageCaptured -= OnImageCaptured;

			if (src.CommandCompleted != null)
			{
				src.CommandCompleted(this._pendingCaptureCommand);
			}
		}
				
		/// <summary>
		/// Zooms in by a fixed step of 0.05 for each command.
		/// </summary>
		private void OnZoomInCommand(DomainChart target, ToolCommand command)
		{
			target.ZoomIn(0.05);
		}

		private void OnZoomOutCommand(DomainChart target, ToolCommand command)
		{
			// Zooms out by the same fixed step of 0.05.
			target.ZoomOut(0.05);
		}
				
		/// <summary>
		/// Resets the chart's zoom through its own ResetZoom.
		/// </summary>
		private void OnZoomResetCommand(DomainChart target, ToolCommand command)
		{
			target.ResetZoom();
		}
	}
}
