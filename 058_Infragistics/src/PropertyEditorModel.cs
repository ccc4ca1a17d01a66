/*
 * Turns a list of property descriptors into editor properties, one per descriptor, and keeps both
 * reachable by name. Dropdowns with dynamic valid values start empty and are filled through the
 * fetch callback once every property they depend on has a value. Changing a value clears and
 * disables the dropdowns that depend on it and starts new fetches. When a batch of fetches
 * completes, disabled states are recomputed and propertiesUpdated is raised, and
 * CreatePropertiesDictionary turns the current values back into a dictionary keyed by property
 * name.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using Infragistics.Reveal;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	/// <summary>
	/// Manages dynamic property values i.e. values which require a fetch to obtain
	/// </summary>
	class PropertyEditorModel
	{
		private readonly List<PropertyDescriptor> propDescriptors;
		private readonly Func<string, Task<List<ValueDescriptor>>> fetchPropertyValues;
		private readonly ExecutionBlock propertiesUpdated;

		private readonly List<EditorBaseProperty> editorProperties;

		/// <summary>
		/// Keyed by property name; with duplicate names the later descriptor or editor property
		/// replaces the earlier one.
		/// </summary>
		private readonly Dictionary<string, PropertyDescriptor> descriptorsByName;
		private readonly Dictionary<string, EditorBaseProperty> editorPropsByName;

		public PropertyEditorModel(List<PropertyDescriptor> propDescriptors, Func<string, Task<List<ValueDescriptor>>> fetchPropertyValues, ExecutionBlock propertiesUpdated)
		{
			this.propDescriptors = propDescriptors;
			this.fetchPropertyValues = fetchPropertyValues;
			this.propertiesUpdated = propertiesUpdated;

			descriptorsByName = new Dictionary<string, PropertyDescriptor>();
			editorPropsByName = new Dictionary<string, EditorBaseProperty>();

			for (int i = 0; i < propDescriptors.Count; ++i)
			{
				PropertyDescriptor desc = propDescriptors[i];
				descriptorsByName[desc.Name] = desc;
			}

			editorProperties = new List<EditorBaseProperty>();
			for (int i = 0; i < propDescriptors.Count; ++i)
			{
				PropertyDescriptor desc = propDescriptors[i];
				EditorBaseProperty prop = null;

				// if it's a dropdown - just set the names for the dropdown UI
				if (desc.ValidValues != null || desc.HasDynamicValidValues)
				{
					// Any descriptor with a fixed or dynamic list becomes a dropdown regardless of
					// its Type.
					var dropdownProp = new EditorDropdownProperty();
					// A string default becomes the initial selection. For dynamic lists the
					// descriptor's ValidValues is then cleared, because FetchPendingValues only
					// fetches descriptors whose ValidValues is null.
					dropdownProp.SelectedValue = (desc.DefaultValue is string) ? (string)desc.DefaultValue : null;
					
					// no valid values any more, get them dynamically when the dependencies are resolved
					if (desc.HasDynamicValidValues)
						desc.ValidValues = null;
					else
					{
						var values = new CPList();
						foreach (var validValue in desc.ValidValues)
						{
							// The label is shown when present, else the raw value. Values keeps
							// the same order as ValidValues because CreatePropertiesDictionary
							// maps a selection back by index.
							object value = (validValue.Label != null) ? validValue.Label : validValue.Value;
							values.Add(value);
						}
						dropdownProp.Values = values;
					}

					prop = dropdownProp;
				}
				else if (desc.Type == PropertyDescriptorType.Int)
				{
					// A default that is not a boxed int leaves Value null.
					prop = new EditorIntProperty
					{
						Value = (desc.DefaultValue is int) ? (int)desc.DefaultValue : (int?)null
					};
				}
				else if (desc.Type == PropertyDescriptorType.Credential)
				{
					prop = new EditorCredentialProperty();
				}
				else
				{
					prop = new EditorStringProperty()
					{
						Value = (desc.DefaultValue is string) ? (string)desc.DefaultValue : null
					};
				}

				prop.Name = desc.Name;
				prop.Label = desc.Description;
				if (prop.Label == null)
					prop.Label = desc.Name;

				prop.Required = desc.IsRequired;

				editorProperties.Add(prop);
				editorPropsByName[desc.Name] = prop;
			}

			// Disabled states are set before the first fetches, so dropdowns still waiting on
			// values or dependencies start out disabled.
			UpdateModel();
			FetchPendingValues();
		}

		public List<EditorBaseProperty> Properties { get { return editorProperties; } }

		public void ChangeValue(string propertyName, object value)
		{
			// An unknown name throws KeyNotFoundException from the dictionary lookup.
			var editorProp = editorPropsByName[propertyName];
			if (editorProp is EditorStringProperty)
			{
				((EditorStringProperty)editorProp).Value = (string) value;
			}
			else if (editorProp is EditorIntProperty)
			{
				EditorIntProperty editorIntProp = (EditorIntProperty)editorProp;
				int intValue = NativeDataLayerUtility.ToInt(value, int.MinValue);
				editorIntProp.Value = intValue;
			}
			else if (editorProp is EditorCredentialProperty)
			{
				((EditorCredentialProperty)editorProp).Value = (LabelIdentifierPair)value;
			}
			else
			{
				EditorDropdownProperty dropProp = (EditorDropdownProperty)editorProp;
				// Reselecting the current item returns early, so dependents keep their values and
				// nothing is refetched; the other property kinds have no such check.
				if ((value == null && dropProp.SelectedValue == null) || (value != null && (string)value == dropProp.SelectedValue))	
					return;

				// dropdown
				dropProp.SelectedValue = (string)value;
			}
			
			// re-disable all dependent dropdowns 
			var dependents = descriptorsByName[propertyName].GetDependentProperties(propDescriptors);
			// Each dependent is cast to a dropdown, so every dependent must be one. Clearing its
			// descriptor's ValidValues makes the following FetchPendingValues fetch it again if
			// its own dependencies are set.
			for (int i = 0; i < dependents.Count; ++i)
			{
				var dep = dependents[i];
				var editorProperty = (EditorDropdownProperty)editorPropsByName[dep.Name];
				editorProperty.SelectedValue = null;
				editorProperty.Values = null;
				editorProperty.Disabled = true;
				descriptorsByName[dep.Name].ValidValues = null;
			}
			
			FetchPendingValues();
		}

		/// <summary>
		/// Returns true when there are no properties.
		/// </summary>
		public bool AllRequiredPropertiesSet()
		{
			for (int i = 0; i < editorProperties.Count; ++i)
			{
				var editorProp = editorProperties[i];
				if (editorProp.Required && !editorProp.ValueSet)
					return false;
			}
			return true;
		}

		public NativeTypedDictionary CreatePropertiesDictionary()
		{
			NativeTypedDictionary dict = new NativeTypedDictionary();
			for (int i = 0; i < editorProperties.Count; i++)
			{
				var editorProp = editorProperties[i];
				// String values are written even when null or empty. Int values are written only
				// when set, and credential properties are not written at all.
				if (editorProp is EditorStringProperty)
				{
					EditorStringProperty editorStringProp = (EditorStringProperty)editorProp;
					dict.SetObjectValue(editorStringProp.Name, editorStringProp.Value);
				}
				else if (editorProp is EditorIntProperty)
				{
					EditorIntProperty editorIntProp = (EditorIntProperty)editorProp;
					if (editorIntProp.ValueSet)
						dict.SetIntValue(editorIntProp.Name, NativeNullableUtility.UnwrapInt(editorIntProp.Value));
				}
				else if (editorProp is EditorDropdownProperty)
				{
					EditorDropdownProperty editorDropdownProp = (EditorDropdownProperty)editorProp;
					if (editorDropdownProp.SelectedValue != null)
					{
						// The selected label is found in Values, and that index picks the
						// descriptor's value. For example, ValidValues {Label "East", Value 1} and
						// {Value "W"} give Values ["East", "W"], so selecting "East" stores 1.
						int idx = editorDropdownProp.Values.IndexOf(editorDropdownProp.SelectedValue);
						var prop = descriptorsByName[editorDropdownProp.Name];
						ValueDescriptor selectedValue = prop.ValidValues[idx];

						dict.SetObjectValue(prop.Name, selectedValue.Value);
					}
				}
			}
			return dict;
		}

		private void UpdateModel()
		{
			for (int i = 0; i < editorProperties.Count; ++i)
			{
				var editorProperty = editorProperties[i];
				if (editorProperty is EditorDropdownProperty)
				{
					var editorDropdownProp = (EditorDropdownProperty)editorProperty;
					bool allDependenciesSet = AllDependenciesSet(editorDropdownProp.Name);
					// A dropdown stays disabled until all its dependencies are set and its values
					// are loaded; losing a dependency also drops its selection.
					editorDropdownProp.Disabled = !allDependenciesSet || editorDropdownProp.Values == null;
					if (!allDependenciesSet)
						editorDropdownProp.SelectedValue = null;
				}
			}
		}

		/// <summary>
		/// Checks dependencies transitively: a dependency counts only if it has a value and its own
		/// dependencies do too.
		/// </summary>
		private bool AllDependenciesSet(string propName)
		{
			List<string> dependencies = descriptorsByName[propName].Dependencies;
			if (dependencies != null)
			{
				for (int i = 0; i < dependencies.Count; ++i)
				{
					string depName = dependencies[i];
					if (!editorPropsByName[depName].ValueSet || !AllDependenciesSet(depName))
						return false;
				}
			}
			return true;
		}

		private void FetchPendingValues()
		{
			// tracks all ongoing requests
			int fetchCount = 0;

			// fetchCount is shared by the fetch callbacks, which are posted to the current
			// synchronization context, and the model update runs when the count returns to zero.
			// If no fetch starts in this pass, propertiesUpdated is not called by it.
			Action fetchFinishedBlock = delegate()
			{
				if (fetchCount == 0)
				{
					UpdateModel();
					propertiesUpdated();
				}
			};

			for (int i = 0; i < editorProperties.Count; ++i)
			{
				var editorProperty = editorProperties[i];
				if (editorProperty is EditorDropdownProperty)
				{
					// dropdowns with no actual valid values are dynamic and if dependencies are satisfied, we fetch them
					var descriptor = descriptorsByName[editorProperty.Name];
					if (descriptor.HasDynamicValidValues && descriptor.ValidValues == null && AllDependenciesSet(editorProperty.Name))
					{
						fetchCount++;
						DoFetchPropertyValues(editorProperty, descriptor).ContinueWith(delegate(Task task) 
						{
							if (task.Status == TaskStatus.RanToCompletion)
							{
								// check if this is the last one pending, update model and let property editor know about it
								fetchCount--;
								fetchFinishedBlock();
							}
						}, System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext());
					}
				}
			}
		}

		/// <summary>
		/// The fetched list is stored on the descriptor, so it is not fetched again until
		/// ChangeValue clears it, and its display labels replace the dropdown's Values.
		/// </summary>
		private Task DoFetchPropertyValues(EditorBaseProperty editorProperty, PropertyDescriptor descriptor)
		{
			var propName = descriptor.Name;
			var validValuesTask = fetchPropertyValues(propName);
			return validValuesTask.Then((validValues) => 
			{
				var values = new CPList();
				descriptor.ValidValues = validValues;
				foreach (var validValue in validValues)
				{
					object value = (validValue.Label != null) ? validValue.Label : validValue.Value;
					values.Add(value);
				}
				((EditorDropdownProperty)editorProperty).Values = values;
				return;
			});
		}
	}
}
