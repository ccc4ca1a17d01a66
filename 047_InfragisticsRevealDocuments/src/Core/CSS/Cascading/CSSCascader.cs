/*
 * Resolves CSS for the nodes of an HTML document and stores the results on them as computed
 * styles. Construction wraps the embedded user-agent sheet and the document's CSS sheets in
 * StyleSheetInfo objects, which pre-index rules by element name. It also records which
 * pseudo-elements any selector mentions. Cascade then walks the tree twice. The first pass gathers
 * declared values from sheets, presentational attributes and style attributes, sorts them, and
 * reduces them to cascaded dictionaries that become computed styles, shared where possible. The
 * second pass finalizes those styles in document order while maintaining counter scopes, quote
 * level and the Finalizing properties.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Infragistics.Reveal.Documents.Core.CSS.Parsing;
using Infragistics.Reveal.Documents.Core.CSS.Properties;
using Infragistics.Reveal.Documents.Core.CSS.Rules;
using Infragistics.Reveal.Documents.Core.CSS.Selectors;
using Infragistics.Reveal.Documents.Core.CSS.Values;
using Infragistics.Reveal.Documents.Core.Html;

namespace Infragistics.Reveal.Documents.Core.CSS.Cascading
{
   // Note: This would be poorly optimized / everything bypassed if there were a large number of style sheets. 
   //       Since that's not the case, don't bother optimizing. This is just for basic reusability for loose ends
   internal sealed class CSSCascader
   {
      #region AddDeclaredValuesVisitor

      /// <summary>
      /// Turns the rules of a style sheet into DeclarationInfo entries for a single element.
      /// GetDeclaredValues sets Declarations, Element, PseudoElementType, the two origins and
      /// ScopeLevel before each batch of Accept calls. Because one instance is reused for every
      /// element, those properties describe only the element currently being cascaded.
      /// </summary>
      private class AddDeclaredValuesVisitor : RuleVisitor
      {
         #region Private Members

         private readonly CSSCascader _owner;

         #endregion  // Private Members

         #region Constructor

         public AddDeclaredValuesVisitor( CSSCascader owner )
         {
            _owner = owner;
         }

         #endregion  // Constructor

         #region Base class overrides

         #region DefaultVisit

         /// <summary>
         /// Any rule kind without its own override contributes no declarations.
         /// </summary>
         public override void DefaultVisit( Rule rule )
         {
         }

         #endregion  // DefaultVisit

         #region VisitCharsetRule

         /// <summary>
         /// Charset, font-face, namespace and page rules never contribute declared values, so they
         /// are ignored here.
         /// </summary>
         public override void VisitCharsetRule( CharsetRule rule )
         {
         }

         #endregion  // VisitCharsetRule

         #region VisitFontFaceRule

         public override void VisitFontFaceRule( FontFaceRule rule )
         {
         }

         #endregion  // VisitFontFaceRule

         #region VisitImportRule

         /// <summary>
         /// Imported rules are visited in place with the same origin, scope level and element. This
         /// happens only when the import resolved to a sheet and its media list accepts the
         /// context's media; otherwise the whole import is skipped.
         /// </summary>
         public override void VisitImportRule( ImportRule rule )
         {
            if ( rule.StyleSheet != null && rule.Media.IsMediaAllowed( _owner._context.MediaContext ) )
            {
               foreach ( Rule childRule in rule.StyleSheet.Rules )
               {
                  childRule.Accept( this );
               }
            }
         }

         #endregion  // VisitImportRule

         #region VisitMediaRule

         /// <summary>
         /// Nested rules of a media block are treated like top-level rules whenever the media query
         /// matches; the nesting changes neither origin nor specificity.
         /// </summary>
         public override void VisitMediaRule( MediaRule rule )
         {
            if ( rule.Media.IsMediaAllowed( _owner._context.MediaContext ) )
            {
               foreach ( Rule childRule in rule.Rules )
               {
                  childRule.Accept( this );
               }
            }
         }

         #endregion  // VisitMediaRule

         #region VisitNamespaceRule

         public override void VisitNamespaceRule( NamespaceRule rule )
         {
         }

         #endregion  // VisitNamespaceRule

         #region VisitPageRule

         public override void VisitPageRule( PageRule rule )
         {
         }

         #endregion  // VisitPageRule

         #region VisitStyleRule

         /// <summary>
         /// Matches the selector against the current element, and against the pseudo-element when
         /// one is set. On a match it adds every declaration in the rule with the specificity the
         /// selector reported.
         /// </summary>
         public override void VisitStyleRule( StyleRule rule )
         {
            SelectorSpecificity specificity;
            if ( rule.Selector.DoesApplyTo( new SelectorQueryInfo( rule.ParentStyleSheet, Element, PseudoElementType ), out specificity ) )
            {
               foreach ( StyleDeclaration declaration in rule.Style )
               {
                  // Appending is delegated to the property definition returned by GetProperty. The
                  // !important flag picks between the important and normal origin configured for
                  // the sheet being visited.
                  _owner._context.GetProperty( declaration.Name )
                     .AddDeclaredValues( Declarations,
                                         declaration.Value,
                                         declaration.IsImportant ? OriginImportant : OriginNormal,
                                         specificity,
                                         ScopeLevel );
               }
            }
         }

         #endregion  // VisitStyleRule

         #endregion  // Base class overrides

         #region Properties

         /// <summary>
         /// Target list that matched declarations are appended to; it belongs to the
         /// GetDeclaredValues call that assigned it.
         /// </summary>
         public List<DeclarationInfo> Declarations { get; set; }

         /// <summary>
         /// Element whose declarations are collected; its OriginalName selects the filtered rule
         /// list in StyleSheetInfo.
         /// </summary>
         public HtmlNode Element { get; set; }

         public DeclarationOrigin OriginImportant { get; set; }

         public DeclarationOrigin OriginNormal { get; set; }

         /// <summary>
         /// Null when cascading the element itself; otherwise the pseudo-element that selectors
         /// must target.
         /// </summary>
         public PseudoElementType? PseudoElementType { get; set; }

         /// <summary>
         /// Scope level stored in each DeclarationInfo and used by DeclarationInfoComparer to rank
         /// scoped sheets against global ones.
         /// </summary>
         public int ScopeLevel { get; set; }

         #endregion  // Properties
      }

      #endregion  // AddDeclaredValuesVisitor

      #region ComputedStyleInfo

      /// <summary>
      /// Key for sharing CSSComputedStyle instances: two elements whose parent style and cascaded
      /// value dictionaries compare equal can use one computed style object. The hash is computed
      /// once in the constructor, so a dictionary passed in must not be modified after the key is
      /// stored in _sharedComputedStyles.
      /// </summary>
      internal struct ComputedStyleInfo
      {
         #region Private Members

         private readonly Dictionary<string, object> _cascadedValues;
         private readonly CSSComputedStyle _parentStyle;
         private readonly int _hashCode;

         #endregion  // Private Members

         #region Constructor

         public ComputedStyleInfo( CSSComputedStyle parentStyle, Dictionary<string, object> cascadedValues )
         {
            _parentStyle = parentStyle;
            _cascadedValues = cascadedValues;
            _hashCode = GetHashCode( _parentStyle, _cascadedValues );
         }

         #endregion  // Constructor

         #region Base class overrides

         /// <summary>
         /// Equality needs the same parent style by the != operator, plus dictionaries holding the
         /// same keys with values equal under object.Equals. Key order is irrelevant, which matches
         /// the order-independent hash.
         /// </summary>
         public override bool Equals( object obj )
         {
            if ( !(obj is ComputedStyleInfo) )
            {
               return false;
            }

            ComputedStyleInfo info = (ComputedStyleInfo)obj;
            if ( _parentStyle != info._parentStyle )
            {
               return false;
            }

            // The same reference, including both null, is equal without a key-by-key scan.
            if ( _cascadedValues == info._cascadedValues )
            {
               return true;
            }

            // Exactly one dictionary is null at this point, so the two cannot match.
            if ( _cascadedValues == null || info._cascadedValues == null )
            {
               return false;
            }

            // Checking the count first means the loop below only needs to look up one side's keys
            // in the other.
            if (_cascadedValues.Count != info._cascadedValues.Count )
            {
               return false;
            }

            foreach ( KeyValuePair<string, object> pair in _cascadedValues )
            {
               object value;
               if ( !info._cascadedValues.TryGetValue( pair.Key, out value ) || !object.Equals( pair.Value, value ) )
               {
                  return false;
               }
            }

            return true;
         }

         public override int GetHashCode()
         {
            return _hashCode;
         }

         #endregion  // Base class overrides

         #region Public methods

         /// <summary>
         /// Combines the parent's hash with the key count and each key's hash by XOR. Values are
         /// left out, so dictionaries with the same keys and different values collide and are told
         /// apart only by Equals. Example: parent hash H with keys color and width gives H ^ 2 ^
         /// hash(color) ^ hash(width), whatever the enumeration order.
         /// </summary>
         public static int GetHashCode( CSSComputedStyle parentStyle, Dictionary<string, object> cascadedValues )
         {
            int hashCode = parentStyle == null ? 0 : parentStyle.GetHashCode();
            if ( cascadedValues != null )
            {
               hashCode ^= cascadedValues.Count;
               foreach ( string name in cascadedValues.Keys )
               {
                  hashCode ^= name.GetHashCode();
               }
            }

            return hashCode;
         }

         #endregion  // Public methods
      }

      #endregion  // ComputedStyleInfo

      #region Counter

      /// <summary>
      /// Mutable holder, so a counter found in a scope dictionary can be changed in place by
      /// IncrementCounter and ResetCounter.
      /// </summary>
      private class Counter
      {
         #region Properties

         public int Value { get; set; }

         #endregion  // Properties
      }

      #endregion  // Counter

      #region CounterScope

      /// <summary>
      /// Counters created within one element's scope during finalization;
      /// FinalizeComputedStylesRecursive pushes one per element, which its children and
      /// pseudo-elements share. The dictionary is created lazily on the first GetCounter call, and
      /// names use the default case-sensitive string comparison.
      /// </summary>
      private class CounterScope
      {
         #region Private Members

         private Dictionary<string, Counter> _counters;

         #endregion  // Private Members

         #region Public methods

         /// <summary>
         /// Returns the existing counter, or creates one starting at 0 in this scope; it never
         /// returns null.
         /// </summary>
         public Counter GetCounter( string counterName )
         {
            if ( _counters == null )
            {
               _counters = new Dictionary<string, Counter>();
            }

            Counter counter;
            if ( !_counters.TryGetValue( counterName, out counter ) )
            {
               _counters[counterName] = counter = new Counter();
            }

            return counter;
         }

         /// <summary>
         /// Lookup without creation, so searching outer scopes leaves them unchanged; a dictionary
         /// that was never allocated simply reports no counter.
         /// </summary>
         public bool TryGetCounter( string counterName, out Counter counter )
         {
            if ( _counters == null )
            {
               counter = null;
               return false;
            }

            return _counters.TryGetValue( counterName, out counter );
         }

         #endregion  // Public methods
      }

      #endregion  // CounterScope

      #region DeclarationInfo

      /// <summary>
      /// One declared value for one property, tagged with the origin, selector specificity and
      /// scope level that DeclarationInfoComparer uses to rank it against competing declarations.
      /// </summary>
      public struct DeclarationInfo
      {
         public readonly SinglePropertyDefinitionBase Definition;
         public readonly DeclarationOrigin Origin;
         public readonly int ScopeLevel;
         public readonly SelectorSpecificity Specificity;
         public readonly object Value;

         public DeclarationInfo( SinglePropertyDefinitionBase definition,
                                 object value,
                                 DeclarationOrigin origin,
                                 SelectorSpecificity specificity,
                                 int scopeLevel )
         {
            Definition = definition;
            Origin = origin;
            ScopeLevel = scopeLevel;
            Specificity = specificity;
            Value = value;
         }

         /// <summary>
         /// Debugging text; assumes Definition is set.
         /// </summary>
         public override string ToString()
         {
            return string.Format( "{0}: {1}; from {2}; specificity - {3}",
                                  Definition.Name,
                                  Value,
                                  Origin,
                                  Specificity );
         }
      }

      #endregion  // DeclarationInfo

      #region DeclarationInfoComparer

      /// <summary>
      /// Orders declarations so that the winning one for each property ends up last, because
      /// GetCascadedValues keeps the last value written per property name. A single shared instance
      /// is exposed since the comparer holds no state.
      /// </summary>
      private class DeclarationInfoComparer : IComparer<DeclarationInfo>
      {
         #region Private Members

         public static readonly DeclarationInfoComparer Instance = new DeclarationInfoComparer();

         #endregion  // Private Members

         #region Constructor

         private DeclarationInfoComparer()
         {
         }

         #endregion  // Constructor

         #region IComparer<DeclarationInfo> Members

         /// <summary>
         /// Ranks by origin first, then scope level, then specificity; ties return 0 and leave
         /// their relative order to the sort. Example: take two normal author declarations at scope
         /// 0, the lower specificity first. Compare returns a negative value, so the higher one
         /// sorts later and overwrites the other in GetCascadedValues.
         /// </summary>
         public int Compare( DeclarationInfo x, DeclarationInfo y )
         {
            // Subtracting x from y puts the larger origin byte first, so declarations with smaller
            // origin values come later and take precedence.
            int comparer = ( (byte)y.Origin ) - ( (byte)x.Origin ); // NOTE: Operation order is reversed since we want sorted DESC
            if ( comparer != 0 )
            {
               return comparer;
            }

            // For important origins a deeper scope sorts earlier and so loses to a shallower one;
            // for normal origins a deeper scope sorts later and wins. Example: normal declarations
            // from scope levels 0 and 3 sort 0 then 3, so the level 3 value is kept.
            if ( CSSUtilities.IsImportant( x.Origin ) ) // NOTE: Operation order is reversed when determinant is important
            {
               comparer = y.ScopeLevel.CompareTo( x.ScopeLevel );
            }
            else
            {
               comparer = x.ScopeLevel.CompareTo( y.ScopeLevel );
            }

            if ( comparer != 0 )
            {
               return comparer;
            }

            comparer = x.Specificity.CompareTo( y.Specificity );
            if ( comparer != 0 )
            {
               return comparer;
            }

            return 0;
         }

         #endregion  // IComparer<DeclarationInfo> Members
      }

      #endregion  // DeclarationInfoComparer

      #region PossiblePseudoElements

      /// <summary>
      /// One bit per pseudo-element that any included sheet's selectors mention. All is the union
      /// of the five bits and serves as the early-stop condition when scanning sheets.
      /// </summary>
      [Flags]
      private enum PossiblePseudoElements : byte
      {
         Before = 0x1,
         After = 0x2,
         FirstLetter = 0x4,
         FirstLine = 0x8,
         Selection = 0x10,
         All = Before | After | FirstLetter | FirstLine | Selection,
      }

      #endregion  // PossiblePseudoElements

      #region PossiblePseudoElementRuleVisitor

      /// <summary>
      /// Scans a sheet's rules for pseudo-element selectors, so GetPseudoElementSpecifiedValues can
      /// skip cascades for pseudo-elements that no sheet could style. Imports and media blocks are
      /// followed only when their media matches the cascade context.
      /// </summary>
      private class PossiblePseudoElementRuleVisitor : RuleVisitor
      {
         #region Private Members

         private readonly CSSCascader _cascader;

         #endregion  // Private Members

         #region Constructor

         public PossiblePseudoElementRuleVisitor( CSSCascader cascader )
         {
            _cascader = cascader;
         }

         #endregion  // Constructor

         #region Base class overrides

         #region VisitImportRule

         /// <summary>
         /// Delegates to OnStyleSheetIncluded, so the imported sheet gets the same All-flags early
         /// exit as a top-level sheet.
         /// </summary>
         public override void VisitImportRule( ImportRule rule )
         {
            if ( rule.StyleSheet != null && rule.Media.IsMediaAllowed( _cascader._context.MediaContext ) )
            {
               _cascader.OnStyleSheetIncluded( rule.StyleSheet );
            }
         }

         #endregion  // VisitImportRule

         #region VisitMediaRule

         public override void VisitMediaRule( MediaRule rule )
         {
            if ( rule.Media.IsMediaAllowed( _cascader._context.MediaContext ) )
            {
               foreach ( Rule childRule in rule.Rules )
               {
                  childRule.Accept( this );
                  // Once every flag is set the remaining child rules cannot change anything, so
                  // the scan stops.
                  if ( _cascader._possiblePseudoElements == PossiblePseudoElements.All )
                  {
                     return;
                  }
               }
            }
         }

         #endregion  // VisitMediaRule

         #region VisitStyleRule

         /// <summary>
         /// Only the selector matters here; the declarations are not looked at.
         /// </summary>
         public override void VisitStyleRule( StyleRule rule )
         {
            rule.Selector.Accept( _cascader._possiblePseudoElementSelectorVisitor );
         }

         #endregion  // VisitStyleRule

         #endregion  // Base class overrides
      }

      #endregion  // PossiblePseudoElementRuleVisitor

      #region PossiblePseudoElementSelectorVisitor

      /// <summary>
      /// Walks the selector and sets a PossiblePseudoElements bit for each pseudo-element type
      /// found; types outside the switch set nothing.
      /// </summary>
      private class PossiblePseudoElementSelectorVisitor : SelectorWalker
      {
         #region Private Members

         private readonly CSSCascader _cascader;

         #endregion  // Private Members

         #region Constructor

         public PossiblePseudoElementSelectorVisitor( CSSCascader cascader )
         {
            _cascader = cascader;
         }

         #endregion  // Constructor

         #region Base class overrides

         #region VisitPseudoElementSelector

         public override void VisitPseudoElementSelector( PseudoElementSelector selector )
         {
            switch ( selector.Type )
            {
               case PseudoElementType.FirstLine:
                  _cascader.OnPseudoElementStyled( PossiblePseudoElements.FirstLine );
                  break;
               case PseudoElementType.FirstLetter:
                  _cascader.OnPseudoElementStyled( PossiblePseudoElements.FirstLetter );
                  break;
               case PseudoElementType.Before:
                  _cascader.OnPseudoElementStyled( PossiblePseudoElements.Before );
                  break;
               case PseudoElementType.After:
                  _cascader.OnPseudoElementStyled( PossiblePseudoElements.After );
                  break;
               case PseudoElementType.Selection:
                  _cascader.OnPseudoElementStyled( PossiblePseudoElements.Selection );
                  break;
            }
         }

         #endregion  // VisitPseudoElementSelector

         #endregion  // Base class overrides
      }

      #endregion  // PossiblePseudoElementSelectorVisitor

      #region ScopedStyleSheets

      /// <summary>
      /// Style sheets that apply within one subtree, together with the nesting level of the
      /// subtree's root. That level becomes the ScopeLevel of declarations from these sheets.
      /// </summary>
      private struct ScopedStyleSheets
      {
         public readonly int ScopeLevel;
         public readonly List<StyleSheetInfo> StyleSheets;

         public ScopedStyleSheets( List<StyleSheetInfo> styleSheets, int scopeLevel )
         {
            ScopeLevel = scopeLevel;
            StyleSheets = styleSheets;
         }
      }

      #endregion  // ScopedStyleSheets

      #region StyleSheetInfo

      /// <summary>
      /// Wraps one style sheet with a per-element-name index of its rules, so
      /// AddDeclaredValuesFromSheet visits only rules whose type selectors could match. The index
      /// is built once in the constructor and is not updated if the sheet's rules change
      /// afterwards.
      /// </summary>
      private class StyleSheetInfo
      {
         #region Private Members

         private readonly CSSCascader _cascader;
         /// <summary>
         /// _filteredRules maps an element name to every rule that can apply to it, unindexed rules
         /// included, in sheet order. _unfilteredRules holds only the unindexed rules and serves
         /// elements whose name has no entry.
         /// </summary>
         private readonly Dictionary<string, List<Rule>> _filteredRules;
         private readonly List<Rule> _unfilteredRules;
         private readonly CSSStyleSheet _styleSheet;

         #endregion  // Private Members

         #region Constructor

         public StyleSheetInfo( CSSCascader cascader, CSSStyleSheet styleSheet )
         {
            _cascader = cascader;
            _styleSheet = styleSheet;
            // Element names are looked up ignoring case.
            _filteredRules = new Dictionary<string, List<Rule>>( StringUtilities.StringComparerInvariantCultureIgnoreCase );
            _unfilteredRules = new List<Rule>();

            // Must run after the two collections above are created, since population fills them.
            SelectorFilteringRulePopulator.Populate( this );
         }

         #endregion  // Constructor

         #region Private classes

         // Note: Could be flattened and made into single visitor, but keeping wrappers for readability
         private class SelectorFilteringRulePopulator : SelectorVisitor
         {
            #region Private Members

            /// <summary>
            /// _allElementNameFilters gathers names from all rules of the sheet. _ruleFilters and
            /// _canUseRuleFilters are reset for each style rule while its selector is visited.
            /// </summary>
            private readonly HashSet<string> _allElementNameFilters;
            private bool _canUseRuleFilters;
            private readonly StyleSheetInfo _owner;
            private HashSet<string> _ruleFilters;

            #endregion  // Private Members

            #region Constructor

            public SelectorFilteringRulePopulator( StyleSheetInfo owner )
            {
               _owner = owner;
               _allElementNameFilters = new HashSet<string>( StringUtilities.StringComparerInvariantCultureIgnoreCase );
               _ruleFilters = new HashSet<string>( StringUtilities.StringComparerInvariantCultureIgnoreCase );
            }

            #endregion  // Constructor

            #region Base class overrides

            #region VisitDescendantCombinatorSelector

            /// <summary>
            /// Only the descendant side, the part that must match the element itself, is inspected;
            /// ancestor type selectors do not narrow which elements the rule is tried on. Example:
            /// 'div span' is indexed under span only.
            /// </summary>
            public override void VisitDescendantCombinatorSelector( DescendantCombinatorSelector selector )
            {
               selector.DescendantSelector.Accept( this );
            }

            #endregion  // VisitDescendantCombinatorSelector

            #region VisitPseudoElementSelector

            /// <summary>
            /// A pseudo-element selector is indexed by the element selector it is attached to.
            /// </summary>
            public override void VisitPseudoElementSelector( PseudoElementSelector selector )
            {
               selector.BaseSelector.Accept( this );
            }

            #endregion  // VisitPseudoElementSelector

            #region VisitSelectorGroup

            public override void VisitSelectorGroup( SelectorGroup selector )
            {
               foreach ( SingleElementSelector subSelector in selector.Selectors )
               {
                  subSelector.Accept( this );
               }
            }

            #endregion  // VisitSelectorGroup

            #region VisitSiblingCombinatorSelector

            /// <summary>
            /// As with descendants, only the selector for the element itself, the next-sibling
            /// part, is inspected.
            /// </summary>
            public override void VisitSiblingCombinatorSelector( SiblingCombinatorSelector selector )
            {
               selector.NextSelector.Accept( this );
            }

            #endregion  // VisitSiblingCombinatorSelector

            #region VisitSimpleSelectorSequence

            public override void VisitSimpleSelectorSequence( SimpleSelectorSequence selector )
            {
               foreach ( SimpleSelector subSelector in selector.Components )
               {
                  subSelector.Accept( this );
               }
            }

            #endregion  // VisitSimpleSelectorSequence

            #region VisitTypeSelector

            /// <summary>
            /// A plain type name narrows the rule to that element; a namespaced type selector makes
            /// the rule unindexable.
            /// </summary>
            public override void VisitTypeSelector( TypeSelector selector )
            {
               if ( selector.NamespacePrefix == null )
               {
                  _allElementNameFilters.Add( selector.ElementName );
                  _ruleFilters.Add( selector.ElementName );
               }
               else
               {
                  _canUseRuleFilters = false;
               }
            }

            #endregion  // VisitTypeSelector

            #region VisitUniversalSelector

            /// <summary>
            /// A universal selector can match any element name, so the rule must stay in the
            /// unfiltered list.
            /// </summary>
            public override void VisitUniversalSelector( UniversalSelector selector )
            {
               _canUseRuleFilters = false;
            }

            #endregion  // VisitUniversalSelector

            #endregion  // Base class overrides

            #region Public methods

            public static void Populate( StyleSheetInfo info )
            {
               new SelectorFilteringRulePopulator( info ).Populate();
            }

            /// <summary>
            /// Indexes the sheet in stages. First each style rule's selector is visited, and rules
            /// ending with at least one type name and no disqualifying selector go into complex
            /// with their names. Then, for every name seen, a list is built from rules that are
            /// either not in complex or that list that name. Finally, all rules not in complex form
            /// the unfiltered list. Example: 'p {}', 'div span {}', '.a {}' give p -&gt; [p, .a],
            /// span -&gt; [div span, .a] and unfiltered [.a].
            /// </summary>
            public void Populate()
            {
               Dictionary<Rule, HashSet<string>> complex = new Dictionary<Rule, HashSet<string>>();
               foreach ( StyleRule rule in _owner._styleSheet.Rules.OfType<StyleRule>() )
               {
                  _canUseRuleFilters = true;
                  _ruleFilters.Clear();
                  rule.Selector.Accept( this );
                  if ( _canUseRuleFilters && _ruleFilters.Count != 0 )
                  {
                     // The reused _ruleFilters set is copied because it is cleared for the next
                     // rule.
                     complex.Add( rule, new HashSet<string>( _ruleFilters, StringComparer.OrdinalIgnoreCase ) );
                  }
               }

               // Only rules that can style elements are kept. The query is deferred and
               // re-enumerated by each loop below, keeping the sheet's rule order each time. Rules
               // other than style rules, such as media blocks, never enter complex and are
               // therefore always included.
               IEnumerable<Rule> possibleCustomRules = _owner._styleSheet.Rules.Where( ( r ) => r.CanStyleElements );
               foreach ( string filter in _allElementNameFilters )
               {
                  List<Rule> filteredRules = new List<Rule>();
                  foreach ( Rule rule in possibleCustomRules )
                  {
                     HashSet<string> complexFilters;
                     // A rule goes into this name's list when it has no name restriction or when
                     // its restriction includes the name.
                     if ( !complex.TryGetValue( rule, out complexFilters ) || complexFilters.Contains( filter ) )
                     {
                        filteredRules.Add( rule );
                     }
                  }

                  _owner._filteredRules.Add( filter, filteredRules );
               }

               foreach ( Rule rule in possibleCustomRules )
               {
                  if ( !complex.ContainsKey( rule ) )
                  {
                     _owner._unfilteredRules.Add( rule );
                  }
               }
            }

            #endregion  // Public methods
         }

         #endregion  // Private classes

         #region Public methods

         /// <summary>
         /// Adds this sheet's declarations for the element currently set on the shared
         /// AddDeclaredValuesVisitor, so the visitor's properties must be configured first. An
         /// element whose name has an index entry uses that list, which already contains the
         /// unindexed rules; any other element uses only the unindexed rules.
         /// </summary>
         public void AddDeclaredValuesFromSheet()
         {
            List<Rule> filteredRules;
            if ( _filteredRules.TryGetValue( _cascader._addDeclaredValuesVisitor.Element.OriginalName, out filteredRules ) )
            {
               foreach ( Rule rule in filteredRules )
               {
                  rule.Accept( _cascader._addDeclaredValuesVisitor );
               }
            }
            else
            {
               foreach ( Rule rule in _unfilteredRules )
               {
                  rule.Accept( _cascader._addDeclaredValuesVisitor );
               }
            }
         }

         #endregion  // Public methods
      }

      #endregion  // StyleSheetInfo

      #region Private Members

      private readonly AddDeclaredValuesVisitor _addDeclaredValuesVisitor;
      /// <summary>
      /// Depth of the node being processed in GetSpecifiedValuesRecursive, 0 outside the walk; the
      /// document node is 1 and each child one more. It supplies the scope level for scoped sheets
      /// and for normal inline style declarations.
      /// </summary>
      private int _currentNestingLevel;
      private readonly CSSCascadeContext _context;
      private readonly HtmlDocument _document;
      private readonly StringComparer _elementNameComparer; // Not static since String Comparers are not guaranteed to be persistent
      private readonly bool _isCaseSensitive;
      private readonly Stack<CounterScope> _parentCounterScopes;
      private readonly PossiblePseudoElementRuleVisitor _possiblePseudoElementRuleVisitor;
      private readonly PossiblePseudoElementSelectorVisitor _possiblePseudoElementSelectorVisitor;
      private PossiblePseudoElements _possiblePseudoElements;
      /// <summary>
      /// Per-element-name handlers that translate legacy HTML attributes into author declarations;
      /// keys use _elementNameComparer.
      /// </summary>
      private readonly Dictionary<string, Action<List<DeclarationInfo>, HtmlNode>> _presentationalAttributeToDeclaredValueCallbacks;
      /// <summary>
      /// Scoped sheets grouped by the node that scopes them; GetSpecifiedValuesRecursive activates
      /// a group when it reaches that node.
      /// </summary>
      private readonly Dictionary<HtmlNode, List<StyleSheetInfo>> _scopedStyleSheets;
      /// <summary>
      /// Cache of computed styles keyed by parent style and cascaded values; it is only filled
      /// during the specified-values pass.
      /// </summary>
      private readonly Dictionary<ComputedStyleInfo, CSSComputedStyle> _sharedComputedStyles;
      /// <summary>
      /// Stack of active sheet groups, outermost first. Index 0 holds the global sheets at level 0,
      /// and one entry is appended per scoping ancestor of the current node.
      /// </summary>
      private readonly List<ScopedStyleSheets> _styleSheetsInScope;
      /// <summary>
      /// One entry per table being processed, true when that table had a non-zero numeric border
      /// attribute; cells read the innermost entry.
      /// </summary>
      private readonly Stack<bool> _tablesHaveBorderAttribute;
      private readonly StyleSheetInfo _userAgentStyleSheetInfo;

      #endregion  // Private Members

      #region Constructor

      /// <summary>
      /// Sets up everything Cascade needs: the reusable visitors, the attribute handlers, the
      /// user-agent sheet, and the global and scoped document sheets. Every sheet is passed to
      /// OnStyleSheetIncluded as it is wrapped, so pseudo-element flags cover all sheets before any
      /// element is cascaded.
      /// </summary>
      public CSSCascader( HtmlDocument document, CSSCascadeContext context )
      {
         _context = context;
         _document = document;
         _addDeclaredValuesVisitor = new AddDeclaredValuesVisitor( this );
         _isCaseSensitive = _document.OptionOutputAsXml;
         // Element names compare case-sensitively when the document outputs XML and
         // case-insensitively otherwise. This comparer keys the presentational attribute handlers
         // and the table check.
         _elementNameComparer = _document.OptionOutputAsXml ? StringUtilities.StringComparerInvariantCulture : StringUtilities.StringComparerInvariantCultureIgnoreCase;
         _parentCounterScopes = new Stack<CounterScope>();
         _possiblePseudoElementRuleVisitor = new PossiblePseudoElementRuleVisitor( this );
         _possiblePseudoElementSelectorVisitor = new PossiblePseudoElementSelectorVisitor( this );
         _presentationalAttributeToDeclaredValueCallbacks = CreatePresentationalAttributeToDeclaredValueCallbacks();
         _scopedStyleSheets = new Dictionary<HtmlNode, List<StyleSheetInfo>>();
         _sharedComputedStyles = new Dictionary<ComputedStyleInfo, CSSComputedStyle>();
         _tablesHaveBorderAttribute = new Stack<bool>();

         CSSStyleSheet userAgentStyleSheet = _userAgentStyleSheetFactory.Value; // NOTE: Cached LZS, so can be retrieved multiple times cheaply
         OnStyleSheetIncluded( userAgentStyleSheet );
         _userAgentStyleSheetInfo = new StyleSheetInfo( this, userAgentStyleSheet );
         List<StyleSheetInfo> globalStyleSheets = new List<StyleSheetInfo>();
         // Only CSSStyleSheet instances take part in the cascade; other sheet types in the
         // collection are ignored.
         foreach ( CSSStyleSheet styleSheet in _document.StyleSheets.OfType<CSSStyleSheet>() )
         {
            OnStyleSheetIncluded( styleSheet );
            StyleSheetInfo info = new StyleSheetInfo( this, styleSheet );
            // A sheet without a scope node applies to the whole document; a sheet with one is only
            // visible while the walk is inside that node.
            if ( styleSheet.Scope == null )
            {
               globalStyleSheets.Add( info );
            }
            else
            {
               List<StyleSheetInfo> scopedSheets;
               if ( !_scopedStyleSheets.TryGetValue( styleSheet.Scope, out scopedSheets ) )
               {
                  scopedSheets = new List<StyleSheetInfo>();
                  _scopedStyleSheets[styleSheet.Scope] = scopedSheets;
               }

               scopedSheets.Add( info );
            }
         }

         // NOTE: This must come after scoped style sheets population since they may only have a later added internal style sheet
         _styleSheetsInScope = new List<ScopedStyleSheets>() { new ScopedStyleSheets( globalStyleSheets, _currentNestingLevel ) };
      }

      #endregion  // Constructor

      #region Properties

      public CSSCascadeContext Context
      {
         get
         {
            return _context;
         }
      }

      /// <summary>
      /// Changed by IncrementQuoteLevel and DecrementQuoteLevel; the cascader never resets it and
      /// gives it no lower bound.
      /// </summary>
      public int CurrentQuoteLevel { get; private set; }

      /// <summary>
      /// Style currently being computed or finalized, set by PerformComputation, MergeProperties
      /// and FinalizeComputedStyle. It is public so code handed this cascader can read it.
      /// </summary>
      public CSSComputedStyleBase FinalizingComputedStyle { get; private set; }

      /// <summary>
      /// Style of the parent of the node being computed. During finalization it is the element's
      /// own style while its pseudo-elements and children are processed.
      /// </summary>
      public CSSComputedStyleBase FinalizingComputedStyleParent { get; private set; }

      public HtmlNode FinalizingElement { get; private set; }

      #endregion  // Properties

      #region Static members

      /// <summary>
      /// Parses the embedded user-agent sheet once per process. The true argument makes the Lazy
      /// thread-safe, and the resource stream is disposed once parsing returns.
      /// </summary>
      private static Lazy<CSSStyleSheet> _userAgentStyleSheetFactory = new Lazy<CSSStyleSheet>( () =>
      {
         using ( var stream = Utilities.GetAssemblyFromType( typeof( CSSCascader ) ).GetManifestResourceStream( "Infragistics.Reveal.Documents.Core.CSS.UserAgentStyles.css" ) )
         {
            return StyleSheetParser.ParseCSSStyleSheet( new ParseContext(), stream, null );
         }
      }, true );

      #endregion  // Static members

      #region Public methods

      #region ApplyStyleAttributeDeclarationBlock

      /// <summary>
      /// Computes each declaration of the block against computedStyle and drops those that fail to
      /// compute or would not change the style. It writes the rest into computedStyle, merges
      /// longhands into shorthands and adds the result as the element's style attribute. Returns
      /// false, adding no attribute, when nothing is left. Names listed in force are kept even when
      /// their value already matches.
      /// </summary>
      public bool ApplyStyleAttributeDeclarationBlock( HtmlNode element, CSSComputedStyleBase computedStyle, StyleDeclarationBlock style, HashSet<string> force = null )
      {
         // Validate that everything is valid for the given element (value=computedValue to remove unresolved values like 'calc(1px + Y%)')
         PerformComputation( element, computedStyle, () =>
         {
            // Declarations are processed in property table order, with unknown names last
            // (int.MaxValue). OrderBy is stable, so equal indices keep their block order. The
            // query is evaluated once by the foreach.
            var indices = Enumerable.Range( 0, style.Count ).OrderBy( ( i ) =>
            {
               SinglePropertyDefinitionBase definition = _context.GetSingleProperty( style[i].Name );
               return definition == null ? int.MaxValue : definition.IndexInPropertyTable;
            } );

            List<int> removedIndices = new List<int>();
            foreach ( int i in indices )
            {
               StyleDeclaration decl = style[i];
               SinglePropertyDefinitionBase definition = _context.GetSingleProperty( decl.Name );

               // The keyword initial, in any letter case, maps to the property's computed initial
               // value. Anything else is computed from the raw value, and a null result removes
               // the declaration.
               object value = StringUtilities.StringComparerInvariantCultureIgnoreCase.Equals( decl.Value == null ? null : decl.Value.ToString(), "initial" ) ? definition.GetComputedInitialValue( this ) : definition.GetComputedValueFromRaw( this, decl.Value );
               if ( value == null )
               {
                  removedIndices.Add( i );
               }
               else
               {
                  // A property not yet set on the style is compared against its initial value, so
                  // a declaration that just restates the default is removed unless forced.
                  object styleValue = computedStyle.GetValue( definition.Name ) ?? definition.GetComputedInitialValue( this );
                  if ( CSSValueEqualityComparer.Instance.Equals( value, styleValue ) && ( force == null || !force.Contains( definition.Name ) ) )
                  {
                     removedIndices.Add( i );
                  }
                  else
                  {
                     // Writing the value immediately means the remaining declarations are computed
                     // against a style that already includes it.
                     computedStyle.SetValue( definition.Name, value );
                  }
               }
            }

            if ( removedIndices.Count != 0 )
            {
               // Every declaration was dropped, so clearing replaces index-by-index removal.
               if ( removedIndices.Count == style.Count )
               {
                  style.Clear();
                  return;
               }

               // NOTE: Backwards to not mess up indices on removal
               removedIndices.Sort();
               // Example: removing indices 1 and 3 from five entries removes 3 first, so index 1
               // still points at the intended entry.
               for ( int i = removedIndices.Count - 1; i >= 0; i-- )
               {
                  style.RemoveAt( removedIndices[i] );
               }

               removedIndices.Clear();
            }
         } );

         // An empty block means the element gets no style attribute.
         if ( style.Count == 0 )
         {
            return false;
         }

         // NOTE: Merge shorthands after cascading to ensure all values are computed - (Ex: 1% can't be evaluated to 1px until we know the height). 
         //       This works if only short hands are following, but would break if separated ( width: 1%; height: x%; width: Y; height: Y; )
         MergeProperties( style, computedStyle );
         // The attribute text comes from the block's ToString after merging.
         element.Attributes.Add( "style", style.ToString() );

         return true;
      }

      #endregion  // ApplyStyleAttributeDeclarationBlock

      #region Cascade

      /// <summary>
      /// Runs the two passes over the whole document. Constructing the cascader does not cascade,
      /// so this must be called afterwards. The second pass depends on the computed styles that the
      /// first one attached to the nodes.
      /// </summary>
      public void Cascade()
      {
         // NOTE: Specified values (rules that apply to elements) NEED to be done prior to doing computed styles since they need child information (like last item)
         GetSpecifiedValuesRecursive( _document.DocumentNode, null );

         // NOTE: Since computed style shouldn't rely on anything unknown (like quotes "begin-quote" "end-quote"), we can start cascading as soon as both cascade trees are constructed
         _sharedComputedStyles.Clear();
         FinalizeComputedStylesRecursive( _document.DocumentNode );
      }

      #endregion  // Cascade

      #region ComputeProperty

      /// <summary>
      /// Computes one property for element, with the Finalizing properties pointing at element, its
      /// parent's style and computedStyle. It returns whatever the definition produced, possibly
      /// null.
      /// </summary>
      public object ComputeProperty( HtmlNode element, CSSComputedStyleBase computedStyle, SinglePropertyDefinitionBase property, object rawValue )
      {
         // PERFORMANCE : This method is 1 of the 3 main bottlenecks in CSS interpreter. 
         // The other 2 are ParseSelectorSequence and Dimension.GetPixels.
         // Timed: File article / Discarded_jun_25_#1 / # 2

         object result = null;

         PerformComputation( element, computedStyle, () =>
         {
            result = property.GetComputedValueFromRaw( this, rawValue );
         } );

         return result;
      }

      #endregion // ComputeProperty

      #region DecrementQuoteLevel

      public void DecrementQuoteLevel()
      {
         this.CurrentQuoteLevel--;
      }

      #endregion // DecrementQuoteLevel

      #region FinalizeComputedStyle

      /// <summary>
      /// Finalizes the computed style outside of the cascading process
      /// </summary>
      /// <param name="element"></param>
      public void FinalizeComputedStyle( HtmlNode element )
      {
         // Nodes without a computed style are skipped. Outside Cascade the counter stack is empty,
         // so any counter calls made during this finalization return without changing counters.
         if ( element.ComputedStyle != null )
         {
            PerformComputation( element, element.ComputedStyle, () =>
            {
               element.ComputedStyle.FinalizeComputedValues( this );
            } );
         }
      }

      #endregion  // FinalizeComputedStyle

      #region GetCascadedValues

      /// <summary>
      /// Builds the declared values for element, or for one of its pseudo-elements, and reduces
      /// them to one value per property. Returns null for non-element nodes and for ::before or
      /// ::after without a content declaration. An element with no matching declarations yields an
      /// empty dictionary.
      /// </summary>
      public Dictionary<string, object> GetCascadedValues( HtmlNode element, PseudoElementType? pseudoElementType = null )
      {
         // Note: Could be cached by element (and null), but wouldn't be terribly useful in many cases
         //       Could also be cached by raw value mapping to the computed value
         return GetCascadedValues( GetDeclaredValues( element, pseudoElementType ) );
      }

      #endregion // GetCascadedValues

      #region GetCounterValue

      /// <summary>
      /// Gets the counter value for a counter by name
      /// </summary>
      /// <param name="counterName"></param>
      /// <returns>
      /// The counter value OR 0 if none found. Will default to the most recent counter value if nothing found.
      /// </returns>
      public int GetCounterValue( string counterName )
      {
         // Without an active scope, as outside the finalization pass, or with an invalid name, the
         // value is 0 and nothing is created.
         if ( _parentCounterScopes.Count == 0 || !CSSUtilities.IsValidCounterName( counterName ) )
         {
            return 0;
         }

         // Stack enumeration starts at the innermost scope, so the nearest counter with this name
         // is read. If none exists, a new counter with value 0 is created in the innermost scope
         // and that 0 is returned, so later increments in that scope continue from it.
         foreach ( CounterScope scope in _parentCounterScopes )
         {
            Counter counter;
            if ( scope.TryGetCounter( counterName, out counter ) )
            {
               return counter.Value;
            }
         }

         // ISSUE: Archive of bugs has various examples, but web inpsector and other browers seem to currently default to the most recent counter value instead of 0 if removed
         //        https://html.spec.whatwg.org/multipage/rendering.html#auto-numbering-and-lists but likely CSS3 equivalent too
         //        EX: http://dev.w3.org/html5/spec-preview/styles.html#auto-numbering-and-lists was spec for listitem, which used section-counters as default counter. Why not default to that?
         return _parentCounterScopes.Peek().GetCounter( counterName ).Value;
      }

      #endregion // GetCounterValue

      #region GetCounterValues

      /// <summary>
      /// Returns a value that when enumerated will provide counters for the specified scope level in root to leaf order.
      /// </summary>
      /// <param name="counterName">Name of the counter.</param>
      /// <returns>
      /// The counter values for the specified counter name, or a single 0 if the counter name is not valid
      /// </returns>
      public IEnumerable<int> GetCounterValues( string counterName )
      {
         // Invalid names yield a single 0, while a valid name with no counter in any scope yields
         // an empty sequence. As an iterator, it reads the stack when the result is enumerated,
         // not when this method is called.
         if ( CSSUtilities.IsValidCounterName( counterName ) )
         {
            // Reverse walks from the outermost scope to the innermost, giving root-to-leaf order.
            foreach ( CounterScope scope in _parentCounterScopes.Reverse() )
            {
               Counter counter;
               if ( scope.TryGetCounter( counterName, out counter ) )
               {
                  yield return counter.Value;
               }
            }
         }
         else
         {
            yield return 0;
         }
      }

      #endregion // GetCounterValues

      #region IncrementCounter

      /// <summary>
      /// Adds incrementValue, or 1 when null, to the nearest counter with this name. If no scope
      /// has one, a counter is created in the innermost scope starting from 0. Example: with no
      /// existing counter and a null increment, the new counter ends at 1.
      /// </summary>
      public void IncrementCounter( string counterName, int? incrementValue )
      {
         if ( _parentCounterScopes.Count == 0 || !CSSUtilities.IsValidCounterName( counterName ) )
         {
            // NOTE: There might be counters at "element" scope. Which would increment for that element, but not for any parents
            //       Not sure if it's 1st or not
            return;
         }

         int value = incrementValue ?? 1;
         foreach ( CounterScope scope in _parentCounterScopes )
         {
            Counter counter;
            if ( scope.TryGetCounter( counterName, out counter ) )
            {
               counter.Value += value;
               return;
            }
         }

         _parentCounterScopes.Peek().GetCounter( counterName ).Value += value;
      }

      #endregion // IncrementCounter

      #region IncrementQuoteLevel

      public void IncrementQuoteLevel()
      {
         this.CurrentQuoteLevel++;
      }

      #endregion // IncrementQuoteLevel

      #region MergeProperties

      /// <summary>
      /// Combines longhand declarations in style into shorthands. FinalizingComputedStyle is
      /// temporarily set to computedStyle and restored afterwards even if merging throws, so this
      /// can be called while another computation is active.
      /// </summary>
      public void MergeProperties( StyleDeclarationBlock style, CSSComputedStyleBase computedStyle )
      {
         CSSComputedStyleBase prevCompStyle = this.FinalizingComputedStyle;
         try
         {
            this.FinalizingComputedStyle = computedStyle;
            this.MergePropertiesCore( style, computedStyle );
         }
         finally
         {
            this.FinalizingComputedStyle = prevCompStyle;
         }
      }

      /// <summary>
      /// First offers each declaration to its owning shorthand properties. It then checks whether
      /// the four border-side declarations all hold equal composite values with the same
      /// importance. Example: border-top, border-right, border-bottom and border-left each 1px
      /// solid black and none important become one border declaration at index 0.
      /// </summary>
      private void MergePropertiesCore( StyleDeclarationBlock style, CSSComputedStyleBase computedStyle )
      {
         int numBorders = 0;
         object[] borderValuesToShorthand = null;
         bool borderIsImportant = false;

         for ( var i = 0; i < style.Count; i++ )
         {
            var decl = style[i];

            // Only the local copy is replaced; the border check below uses the merged
            // declaration's name and value.
            this.TryMergeSinglePropertyDeclaration( style, computedStyle, ref decl );

            var asCompPropListValue = decl.Value as object[];

            if ( asCompPropListValue != null )
            {
               var decTable = this._context.GetProperty( decl.Name );

               // Only the four border-side properties are candidates for the border shorthand, and
               // only when their value is a composite array.
               if (
                     decTable == CSSPropertyTable.BorderTop ||
                     decTable == CSSPropertyTable.BorderRight ||
                     decTable == CSSPropertyTable.BorderBottom ||
                     decTable == CSSPropertyTable.BorderLeft
                  )
               {
                  // The first side found sets the reference values. Any later side that differs in
                  // importance or value clears them, and once cleared they stay null, so the count
                  // alone cannot trigger the shorthand.
                  if ( numBorders == 0 )
                  {
                     borderValuesToShorthand = asCompPropListValue;
                     borderIsImportant = decl.IsImportant;
                  }
                  else
                  {
                     if ( borderIsImportant != decl.IsImportant || (!CSSValueEqualityComparer.Instance.Equals(asCompPropListValue, borderValuesToShorthand) ))
                     {
                        borderValuesToShorthand = null;
                     }
                  }

                  numBorders++;
               }
            }
         }

         // All four sides must have been seen with matching values; the sides are removed by name
         // and the shorthand is inserted at the front.
         if ( numBorders == 4 && borderValuesToShorthand != null )
         {
            style.Remove( CSSPropertyTable.BorderTop.Name );
            style.Remove( CSSPropertyTable.BorderRight.Name );
            style.Remove( CSSPropertyTable.BorderBottom.Name );
            style.Remove( CSSPropertyTable.BorderLeft.Name );
            style.Insert( 0, new StyleDeclaration( CSSPropertyTable.Border.Name, borderValuesToShorthand, borderIsImportant ) );
         }
      }

      /// <summary>
      /// Replaces declaration with the first merged shorthand that one of its owning shorthand
      /// properties can build from style and computedStyle. It is left unchanged when its value is
      /// already composite, when the property belongs to no shorthand, or when no shorthand can
      /// merge.
      /// </summary>
      private void TryMergeSinglePropertyDeclaration( StyleDeclarationBlock style, CSSComputedStyleBase computedStyle, ref StyleDeclaration declaration )
      {
         // Given a style declaration we see if we have a shorthand property which can combine
         // multiple single properties together. For example given top, left, right, and bottom declarations
         // we want to make a margin declaration that uses these multiple declarations.
         var declParsedValue = declaration.Value;

         if ( declParsedValue is object[] )
         {
            return;
         }

         // first see if the current property is part of a shorthand property
         var def = this._context.GetSingleProperty( declaration.Name );

         if ( !def.IsInShorthandProperty )
         {
            return;
         }

         foreach ( var shorthFlags in def.GetOwningShorthandProperties() )
         {
            var mergedProps = shorthFlags.TryMergeSubProperties( this, style, computedStyle );

            if ( mergedProps != null )
            {
               declaration = mergedProps;
               return;
            }
         }
      }

      #endregion  // MergeProperties

      #region ResetCounter

      /// <summary>
      /// Sets the counter in the innermost scope to resetValue, or 0 when null, creating it if
      /// needed. Outer counters with the same name are hidden, not changed, while this scope is
      /// active.
      /// </summary>
      public void ResetCounter( string counterName, int? resetValue )
      {
         if ( _parentCounterScopes.Count == 0 || !CSSUtilities.IsValidCounterName( counterName ) )
         {
            // NOTE: Don't make counters for elements, since they are only reset for the changing element and all children
            return;
         }

         // NOTE: New scopes get created for elements, so in the same scope means sibling resetting, and all we need to handle
         Counter counter = _parentCounterScopes.Peek().GetCounter( counterName );
         counter.Value = resetValue ?? 0;
      }

      #endregion // ResetCounter

      #endregion  // Public methods

      #region Private methods

      /// <summary>
      /// Cascades element, then reuses a computed style from _sharedComputedStyles when an equal
      /// parent style and cascaded value set was seen before. A new style is cached only when it
      /// reports itself sharable. Each element using the style increments its share count, whether
      /// the style is new or reused.
      /// </summary>
      private CSSComputedStyle CreateComputedStyle( HtmlNode element, CSSComputedStyle parentStyle )
      {
         Dictionary<string, object> cascadedValues = GetCascadedValues( element, null );
         ComputedStyleInfo info = new ComputedStyleInfo( parentStyle, cascadedValues );
         CSSComputedStyle computedStyle;
         if ( !_sharedComputedStyles.TryGetValue( info, out computedStyle ) )
         {
            computedStyle = _context.ComputedStyleFactory.CreateComputedStyle( _context, cascadedValues );
            if ( computedStyle.IsSharable )
            {
               _sharedComputedStyles[info] = computedStyle;
            }
         }

         computedStyle.IncrementShareCount();
         element.ComputedStyle = computedStyle;
         return computedStyle;
      }

      /// <summary>
      /// Maps element names to the handler for their legacy presentational attributes; several
      /// names share one handler where they accept the same attributes.
      /// </summary>
      private Dictionary<string, Action<List<DeclarationInfo>, HtmlNode>> CreatePresentationalAttributeToDeclaredValueCallbacks()
      {
         return new Dictionary<string, Action<List<DeclarationInfo>, HtmlNode>>( _elementNameComparer )
         {
            { "acronym", GetDeclaredValuesFromPresentationalAttributes_AcronymBdoBigCenterDirStrikeTt },
            { "bdo", GetDeclaredValuesFromPresentationalAttributes_AcronymBdoBigCenterDirStrikeTt },
            { "big", GetDeclaredValuesFromPresentationalAttributes_AcronymBdoBigCenterDirStrikeTt },
            { "center", GetDeclaredValuesFromPresentationalAttributes_AcronymBdoBigCenterDirStrikeTt },
            { "dir", GetDeclaredValuesFromPresentationalAttributes_AcronymBdoBigCenterDirStrikeTt },
            { "strike", GetDeclaredValuesFromPresentationalAttributes_AcronymBdoBigCenterDirStrikeTt },
            { "tt", GetDeclaredValuesFromPresentationalAttributes_AcronymBdoBigCenterDirStrikeTt },
            { "body", GetDeclaredValuesFromPresentationalAttributes_Body },
            { "caption", GetDeclaredValuesFromPresentationalAttributes_Caption },
            { "col", GetDeclaredValuesFromPresentationalAttributes_ColColGroup },
            { "colgroup", GetDeclaredValuesFromPresentationalAttributes_ColColGroup },
            { "div", GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP },
            { "h1", GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP },
            { "h2", GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP },
            { "h3", GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP },
            { "h4", GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP },
            { "h5", GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP },
            { "h6", GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP },
            { "iframe", GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP },
            { "p", GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP },
            { "font", GetDeclaredValuesFromPresentationalAttributes_Font },
            { "hr", GetDeclaredValuesFromPresentationalAttributes_Hr },
            { "img", GetDeclaredValuesFromPresentationalAttributes_ImgObject },
            { "object", GetDeclaredValuesFromPresentationalAttributes_ImgObject },
            { "input", GetDeclaredValuesFromPresentationalAttributes_Input },
            { "li", GetDeclaredValuesFromPresentationalAttributes_Li },
            { "ol", GetDeclaredValuesFromPresentationalAttributes_OlUl },
            { "ul", GetDeclaredValuesFromPresentationalAttributes_OlUl },
            { "table", GetDeclaredValuesFromPresentationalAttributes_Table },
            { "tbody", GetDeclaredValuesFromPresentationalAttributes_TBodyTFootTHead },
            { "tfoot", GetDeclaredValuesFromPresentationalAttributes_TBodyTFootTHead },
            { "thead", GetDeclaredValuesFromPresentationalAttributes_TBodyTFootTHead },
            { "td", GetDeclaredValuesFromPresentationalAttributes_TdTh },
            { "th", GetDeclaredValuesFromPresentationalAttributes_TdTh },
            { "tr", GetDeclaredValuesFromPresentationalAttributes_Tr },
        };
      }

      /// <summary>
      /// Linear scan by reference against the content property definition; GetDeclaredValues uses
      /// it to drop ::before and ::after styles that declare no content.
      /// </summary>
      private static bool DoesContainContentProperty( List<DeclarationInfo> declarations )
      {
         // PERFORMANCE : This method is 1 of the 3 main bottlenecks in CSS interpreter. 
         // The other 2 are ParseSelectorSequence and Dimension.GetPixels.
         // Timed: File article / Discarded_jun_25_#1 / # 3

         for ( int i = 0; i < declarations.Count; i++ )
         {
            DeclarationInfo info = declarations[i];
            if ( info.Definition == CSSPropertyTable.Content )
            {
               return true;
            }
         }

         return false;
      }

      /// <summary>
      /// Sets FinalizingComputedStyle only around the FinalizeComputedValues call, then resets it
      /// to null. Null styles, such as absent pseudo-element styles, are skipped.
      /// </summary>
      private void FinalizeComputedStyle( CSSComputedStyleBase computedStyle )
      {
         // Primarily used for cascade, but could be used for document update after DOM injections
         if ( computedStyle == null )
         {
            return;
         }

         FinalizingComputedStyle = computedStyle;
         computedStyle.FinalizeComputedValues( this );
         FinalizingComputedStyle = null;
      }

      /// <summary>
      /// Second pass, depth first. The element's own style is finalized while the parent's counter
      /// scope is on top, so counters it resets or increments are visible to its later siblings and
      /// its descendants. ::before, ::first-letter, ::first-line and ::selection are finalized
      /// before the children and ::after after them, matching document order for counters and
      /// quotes. FinalizingElement and FinalizingComputedStyleParent are saved and restored so each
      /// level sees its own values.
      /// </summary>
      private void FinalizeComputedStylesRecursive( HtmlNode element )
      {
         HtmlNode finalizingElement = FinalizingElement;
         FinalizingElement = element;
         FinalizeComputedStyle( element.ComputedStyle );

         // The scope pushed here is what the children's own styles see on top of the stack. For
         // the document node nothing was pushed before its own style was finalized, so its counter
         // operations were ignored.
         _parentCounterScopes.Push( new CounterScope() );
         CSSComputedStyleBase finalizingComputedParentStyle = FinalizingComputedStyleParent;
         FinalizingComputedStyleParent = element.ComputedStyle;
         FinalizeComputedStyle( element.ComputedStyleForPseudoElementBefore );
         FinalizeComputedStyle( element.ComputedStyleForPseudoElementFirstLetter );
         FinalizeComputedStyle( element.ComputedStyleForPseudoElementFirstLine );
         FinalizeComputedStyle( element.ComputedStyleForPseudoElementSelection );

         if ( element.HasChildNodes )
         {
            foreach ( HtmlNode child in element.ChildNodes )
            {
               FinalizeComputedStylesRecursive( child );
            }
         }

         FinalizeComputedStyle( element.ComputedStyleForPseudoElementAfter );
         FinalizingComputedStyleParent = finalizingComputedParentStyle;
         _parentCounterScopes.Pop();
         FinalizingElement = finalizingElement;
      }

      /// <summary>
      /// Later entries overwrite earlier ones with the same property name, so after
      /// DeclarationInfoComparer sorting the highest-ranked value per property remains. A null list
      /// gives null; an empty list gives an empty dictionary.
      /// </summary>
      private Dictionary<string, object> GetCascadedValues( List<DeclarationInfo> declaredValues )
      {
         if ( declaredValues == null )
         {
            return null;
         }

         Dictionary<string, object> values = new Dictionary<string, object>();
         foreach ( DeclarationInfo info in declaredValues )
         {
            values[info.Definition.Name] = info.Value;
         }

         return values;
      }

      /// <summary>
      /// Collects all declarations for element in this order: user-agent rules, presentational
      /// attributes, author sheets scope by scope, and the style attribute. It then sorts them so
      /// the winner for each property is last. Pseudo-element requests skip the presentational and
      /// style-attribute sources. Non-element nodes return null.
      /// </summary>
      private List<DeclarationInfo> GetDeclaredValues( HtmlNode element, PseudoElementType? pseudoElementType = null )
      {
         if ( element.NodeType != HtmlNodeType.Element )
         {
            return null;
         }

         List<DeclarationInfo> declarations = new List<DeclarationInfo>();
         _addDeclaredValuesVisitor.Declarations = declarations;
         _addDeclaredValuesVisitor.PseudoElementType = pseudoElementType;
         _addDeclaredValuesVisitor.Element = element;
         // User-agent rules all use scope level 0.
         _addDeclaredValuesVisitor.OriginImportant = DeclarationOrigin.ImportantUserAgent;
         _addDeclaredValuesVisitor.OriginNormal = DeclarationOrigin.NormalUserAgent;
         _addDeclaredValuesVisitor.ScopeLevel = 0;
         _userAgentStyleSheetInfo.AddDeclaredValuesFromSheet();

         // Presentational hints are added as normal author declarations with zero specificity and
         // scope 0, so a matching global author rule with higher specificity outranks them.
         if ( !pseudoElementType.HasValue )
         {
            GetDeclaredValuesFromPresentationalAttributes( declarations, element ); // NOTE: This gives us <p align="right"> for instance CHECKED working 12/2/2014
         }

         _addDeclaredValuesVisitor.OriginImportant = DeclarationOrigin.ImportantAuthor;
         _addDeclaredValuesVisitor.OriginNormal = DeclarationOrigin.NormalAuthor;

         // Sheets are visited from the global group inward, each group tagging its declarations
         // with its own scope level. A body element's presentational handler can insert a sheet
         // into the global group before this loop starts.
         foreach ( ScopedStyleSheets scopedStyleSheets in _styleSheetsInScope )
         {
            _addDeclaredValuesVisitor.ScopeLevel = scopedStyleSheets.ScopeLevel;
            foreach ( StyleSheetInfo info in scopedStyleSheets.StyleSheets )
            {
               info.AddDeclaredValuesFromSheet();
            }
         }

         if ( !pseudoElementType.HasValue )
         {
            // ISSUE: Is there a case where cssText could change the element's style? MutationEvent maybe? 
            string cssStyle = element.GetAttributeValue( "style" );
            if ( cssStyle != null )
            {
               StyleDeclarationBlock block = StyleSheetParser.ParseCSSAttribute( cssStyle );
               foreach ( StyleDeclaration declaration in block )
               {
                  // Inline declarations get the highest specificity. Normal ones use the current
                  // nesting level as scope, so they rank after sheet rules at shallower scope
                  // levels. Important ones use scope 0, which sorts last among important
                  // declarations of the same origin.
                  _context.GetProperty( declaration.Name )
                          .AddDeclaredValues( declarations,
                                              declaration.Value,
                                              declaration.IsImportant ? DeclarationOrigin.ImportantAuthor : DeclarationOrigin.NormalAuthor,
                                              SelectorSpecificity.Highest,
                                              declaration.IsImportant ? 0 : this._currentNestingLevel );
               }
            }
         }
         else
         {
            switch ( pseudoElementType.Value )
            {
               case PseudoElementType.Before:
               case PseudoElementType.After:
                  // Without a content declaration no ::before or ::after style is built, so null
                  // tells callers to leave the pseudo-element style unset.
                  if ( !DoesContainContentProperty( declarations ) )
                  {
                     return null;
                  }

                  break;
               default:
                  break;
            }
         }

         // A single declaration needs no ordering.
         if ( declarations.Count > 1 )
         {
            Utilities.SortMergeGeneric( declarations, DeclarationInfoComparer.Instance );
         }

         return declarations;
      }

      /// <summary>
      /// Looks up the handler by the element's original name; elements without an entry get no
      /// presentational declarations.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes( List<DeclarationInfo> declarations, HtmlNode element )
      {
         Action<List<DeclarationInfo>, HtmlNode> callback;
         if ( _presentationalAttributeToDeclaredValueCallbacks.TryGetValue( element.OriginalName, out callback ) )
         {
            callback( declarations, element );
         }
      }

      /// <summary>
      /// The dir attribute becomes a direction declaration with its raw text.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_AcronymBdoBigCenterDirStrikeTt( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;
         string value = element.GetAttributeValue( "dir" );
         if ( value != null )
         {
            CSSPropertyTable.Direction.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }
      }

      /// <summary>
      /// background becomes a background-image URL, bgcolor a background color, and text a color.
      /// Link colors cannot be expressed as declarations on body, so alink, link and vlink are
      /// written as a small sheet with a:active, a:link and a:visited rules and inserted into the
      /// global sheet group.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_Body( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;
         string value;
         value = element.GetAttributeValue( "background" );
         if ( value != null )
         {
            CSSPropertyTable.BackgroundImage.AddDeclaredValues( declarations, new UrlValue( value ), DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         value = element.GetAttributeValue( "bgcolor" );
         if ( value != null )
         {
            // Parsing the value through a one-declaration CSS string reuses the normal color
            // parser. Only a block with exactly one declaration is used, so a value such as 'red;
            // color: blue' that produces two declarations is ignored.
            StyleDeclarationBlock block = StyleSheetParser.ParseCSSAttribute( "background-color: " + value );
            if ( block.Count == 1 )
            {
               string name = block[0].Name;
               this._context.GetProperty( name )
                            .AddDeclaredValues( declarations, block[0].Value, DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
         }

         value = element.GetAttributeValue( "text" );
         if ( value != null )
         {
            StyleDeclarationBlock block = StyleSheetParser.ParseCSSAttribute( "color: " + value );
            if ( block.Count == 1 )
            {
               CSSPropertyTable.Color.AddDeclaredValues( declarations, block[0].Value, DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
         }

         StringBuilder cssText = new StringBuilder();

         string activeLinkColor = element.GetAttributeValue( "alink" );
         if ( activeLinkColor != null )
         {
            // Doubled braces are literal braces in AppendFormat.
            cssText.AppendFormat( "a:active {{ color: {0}; }} ", activeLinkColor );
         }

         string linkColor = element.GetAttributeValue( "link" );
         if ( linkColor != null )
         {
            cssText.AppendFormat( "a:link {{ color: {0}; }} ", linkColor );
         }

         string visitedLinkColor = element.GetAttributeValue( "vlink" );
         if ( visitedLinkColor != null )
         {
            cssText.AppendFormat( "a:visited {{ color: {0}; }} ", visitedLinkColor );
         }

         if ( cssText.Length != 0 )
         {
            // Runs only when at least one link attribute was present. The new sheet is indexed and
            // scanned for pseudo-elements like any other. Since this runs before the author-sheet
            // loop in GetDeclaredValues, it already applies to body itself and to everything
            // cascaded afterwards.
            InsertStyleSheetAtTopOfDocument( StyleSheetParser.ParseCSSStyleSheet( new ParseContext(), cssText.ToString(), null ) ); // NOTE: The css text style sheet should take priority over other style sheets
         }
      }

      private void GetDeclaredValuesFromPresentationalAttributes_Caption( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            // Compared in lower case, but the original text is passed on. left and right set
            // text-align, top and bottom set caption-side, and other values are ignored.
            switch ( value.ToLowerInvariant() )
            {
               case "left":
               case "right":
                  CSSPropertyTable.TextAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
                  break;
               case "top":
               case "bottom":
                  CSSPropertyTable.CaptionSide.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
                  break;
               default:
                  break;
            }
         }
      }

      /// <summary>
      /// align, valign and width are passed through as raw text for text-align, vertical-align and
      /// width.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_ColColGroup( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value;
         value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            CSSPropertyTable.TextAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         value = element.GetAttributeValue( "valign" );
         if ( value != null )
         {
            CSSPropertyTable.VerticalAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         value = element.GetAttributeValue( "width" );
         if ( value != null )
         {
            CSSPropertyTable.Width.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }
      }

      /// <summary>
      /// align is passed to text-align unchanged.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_DivHxIFrameP( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value;
         value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            CSSPropertyTable.TextAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }
      }

      /// <summary>
      /// color goes through the CSS color parser, face becomes font-family as written, and size
      /// maps to a point size.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_Font( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value = element.GetAttributeValue( "color" );

         if ( value != null )
         {
            StyleDeclarationBlock block = StyleSheetParser.ParseCSSAttribute( "color: " + value );
            if ( block.Count == 1 )
            {
               CSSPropertyTable.Color.AddDeclaredValues( declarations, block[0].Value, DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
         }

         value = element.GetAttributeValue( "face" );
         if ( value != null )
         {
            CSSPropertyTable.FontFamily.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         // https://www.w3.org/TR/html40/present/graphics.html#adef-size look for specs
         value = element.GetAttributeValue( "size" );
         int size;
         // Only integers are accepted; int.TryParse also accepts a leading sign, so '+2' is read
         // as 2 and '-1' as -1.
         if ( value != null && int.TryParse( value, out size ) )
         {
            // Sizes are clamped to 1 through 7, so '9' acts as 7 and '-1' as 1.
            size = Math.Max( 1, Math.Min( size, 7 ) );
            double multiplier = 1;
            switch ( size )
            {
               case 1:
                  multiplier = .55;
                  break;
               case 2:
                  multiplier = .8;
                  break;
               case 3:
                  multiplier = 1;
                  break;
               case 4:
                  multiplier = 1.1;
                  break;
               case 5:
                  multiplier = 1.5;
                  break;
               case 6:
                  multiplier = 2.0;
                  break;
               case 7:
                  multiplier = 3;
                  break;
               default:
                  break;
            }

            // The point size is the multiplier times the context's normal font size. Example: with
            // NormalFontSizePoints of 12, size 5 gives 1.5 × 12 = 18pt.
            CSSPropertyTable.FontSize.AddDeclaredValues( declarations, new DimensionValue( multiplier * this._context.NormalFontSizePoints, "pt" ), DeclarationOrigin.NormalAuthor, specificity, 0 );
         }
      }

      /// <summary>
      /// align sets text-align, noshade adds a fixed gray 2px rule, size sets a pixel height, and
      /// width accepts pixels or a whole-number percentage.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_Hr( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value;
         value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            CSSPropertyTable.TextAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         // Psuedo: https://www.w3.org/TR/REC-html40/present/graphics.html#edef-HR for hr and presentational hints more generally
         // NOTE: If not in original doc, could splice in (might require presentational loading if defaults not honored and will slow things down.
         if ( element.Attributes.Contains( "noshade" ) )
         {
            CSSPropertyTable.Height.AddDeclaredValues( declarations, new DimensionValue( 2, "px" ), DeclarationOrigin.NormalAuthor, specificity, 0 ); // Default: Smaller than 3D but bigger than a border
            CSSPropertyTable.Color.AddDeclaredValues( declarations, "gray", DeclarationOrigin.NormalAuthor, specificity, 0 ); // Default
            CSSPropertyTable.BorderWidth.AddDeclaredValues( declarations, 0, DeclarationOrigin.NormalAuthor, specificity, 0 ); // Default: Ignore
            CSSPropertyTable.BackgroundColor.AddDeclaredValues( declarations, "gray", DeclarationOrigin.NormalAuthor, specificity, 0 ); // Default: Ignore
         }

         value = element.GetAttributeValue( "size" );
         int size;
         if ( value != null && int.TryParse( value, out size ) )
         {
            CSSPropertyTable.Height.AddDeclaredValues( declarations, new DimensionValue( size, "px" ), DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         value = element.GetAttributeValue( "width" );
         if ( value != null )
         {
            int width;
            if ( int.TryParse( value, out width ) )
            {
               CSSPropertyTable.Width.AddDeclaredValues( declarations, new DimensionValue( width, "px" ), DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
            else
            {
               int percentWidth;
               // Example: '50%' becomes a 50 percent width, while '50.5%' or 'abc' adds nothing.
               if ( value.EndsWith( "%" ) && int.TryParse( value.Substring( 0, value.Length - 1 ), out percentWidth ) )
               {
                  CSSPropertyTable.Width.AddDeclaredValues( declarations, new PercentValue( (double)percentWidth ), DeclarationOrigin.NormalAuthor, specificity, 0 );
               }
            }
         }
      }

      /// <summary>
      /// align is passed to float unchanged, and a numeric border becomes a solid black border of
      /// that many pixels. hspace and vspace become the horizontal and vertical margins.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_ImgObject( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value;

         value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            // See: http://www.htmldog.com/legacy/htw/graphics/alignment/ (esp right/left base on html4 spec I believe)
            CSSPropertyTable.Float.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         value = element.GetAttributeValue( "border" );
         int border;
         if ( value != null && int.TryParse( value, out border ) )
         {
            CSSPropertyTable.Border.AddDeclaredValues( declarations, new object[] { new DimensionValue( border, "px" ), "solid", "black" }, DeclarationOrigin.NormalAuthor, specificity, 0 ); /* ( value is pixels ) */
         }

         string margin = element.GetAttributeValue( "hspace" );
         string vertMargin = element.GetAttributeValue( "vspace" );
         if ( margin != null || vertMargin != null )
         {
            int horzMargin;
            int verticalMargin;
            // The non-short-circuit | runs both parses, so both out values are assigned; one that
            // is missing or not an integer is 0. Example: hspace='5' alone gives margin 0px 5px.
            if ( int.TryParse( margin, out horzMargin ) | int.TryParse( vertMargin, out verticalMargin ) )
            {
               CSSPropertyTable.Margin.AddDeclaredValues( declarations, new object[] { new DimensionValue( verticalMargin, "px" ), new DimensionValue( horzMargin, "px" ) }, DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
         }
      }

      /// <summary>
      /// An input's align is passed to float unchanged.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_Input( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value;
         value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            CSSPropertyTable.Float.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }
      }

      /// <summary>
      /// type maps through GetListStyleTypeFromType to list-style-type.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_Li( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value;

         value = element.GetAttributeValue( "type" );
         if ( value != null )
         {
            // Pseudo: https://www.w3.org/TR/1998/REC-CSS2-19980512/cascade.html#UA-stylesheet
            string listType = GetListStyleTypeFromType( value );
            CSSPropertyTable.ListStyleType.AddDeclaredValues( declarations, listType, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }
      }

      private void GetDeclaredValuesFromPresentationalAttributes_OlUl( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         if ( element.Attributes.Contains( "compact" ) )
         {
            // compact is expressed as an 80% line height.
            CSSPropertyTable.LineHeight.AddDeclaredValues( declarations, new PercentValue( 80 ), DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         string value = element.GetAttributeValue( "type" );
         if ( value != null )
         {
            // Pseudo: https://www.w3.org/TR/1998/REC-CSS2-19980512/cascade.html#UA-stylesheet
            string listType = GetListStyleTypeFromType( value );
            CSSPropertyTable.ListStyleType.AddDeclaredValues( declarations, listType, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }
      }

      /// <summary>
      /// align sets float and bgcolor goes through the color parser. A non-zero integer border adds
      /// a border and marks the table for its cells.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_Table( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value;

         value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            CSSPropertyTable.Float.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 ); // NOTE: ?! Taken from https://www.w3.org/TR/2004/REC-CSS2-20040317/tables.html#html4-mapping
         }

         value = element.GetAttributeValue( "bgcolor" );
         if ( value != null )
         {
            StyleDeclarationBlock block = StyleSheetParser.ParseCSSAttribute( "background-color: " + value );
            if ( block.Count == 1 )
            {
               string name = block[0].Name;
               this._context.GetProperty( name )
                            .AddDeclaredValues( declarations, block[0].Value, DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
         }

         value = element.GetAttributeValue( "border" );
         int border;
         if ( value != null && int.TryParse( value, out border ) && border != 0 )
         {
            // Psuedo: https://www.w3.org/TR/2004/REC-CSS2-20040317/tables.html#html4-mapping
            string borderColor;
            string borderStyle;
            // Example: border='1' gives 1px solid black, border='3' gives 3px outset gray, and
            // border='0' adds nothing and leaves the mark false.
            if ( border == 1 )
            {
               borderStyle = "solid";
               borderColor = "black";
            }
            else
            {
               borderStyle = "outset";
               borderColor = "gray";
            }

            CSSPropertyTable.Border.AddDeclaredValues( declarations, new object[] { new DimensionValue( border, "px" ), borderStyle, borderColor }, DeclarationOrigin.NormalAuthor, specificity, 0 );
            // Replaces the top entry, which GetSpecifiedValuesRecursive pushed as false for this
            // table just before cascading it; this handler depends on that entry being present.
            bool previousBorderValue = this._tablesHaveBorderAttribute.Pop();
            this._tablesHaveBorderAttribute.Push( true );
         }
      }

      /// <summary>
      /// Row groups get text-align and vertical-align from align and valign.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_TBodyTFootTHead( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         string value;

         value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            CSSPropertyTable.TextAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 ); // NOTE: ?! Taken from https://www.w3.org/TR/2004/REC-CSS2-20040317/tables.html#html4-mapping
         }

         value = element.GetAttributeValue( "valign" );

         if ( value != null )
         {
            CSSPropertyTable.VerticalAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }
      }

      /// <summary>
      /// Cells get centered text for th, and a 1px solid black border when the innermost table had
      /// a border. Then align, bgcolor, height, nowrap, valign and width are applied.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_TdTh( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;

         // The == comparison is ordinal and case-sensitive on Name.
         if ( element.Name == "th" )
         {
            CSSPropertyTable.TextAlign.AddDeclaredValues( declarations, "center", DeclarationOrigin.NormalAuthor, specificity, 0 ); // https://www.w3.org/TR/2004/REC-CSS2-20040317/tables.html#html4-mapping
         }

         // Peek reads the innermost table being cascaded, so a cell inside a nested table follows
         // that nested table's border attribute, not the outer one's.
         if ( this._tablesHaveBorderAttribute.Count != 0 && this._tablesHaveBorderAttribute.Peek() )
         {
            // If this element is a child of a Table definition and that table 
            // had a Border=N attribute then we set the border property on the cell
            CSSPropertyTable.Border.AddDeclaredValues( declarations, new object[] { new DimensionValue( 1, "px" ), "solid", "black" }, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         string value;
         value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            CSSPropertyTable.TextAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         value = element.GetAttributeValue( "bgcolor" );
         if ( value != null )
         {
            StyleDeclarationBlock block = StyleSheetParser.ParseCSSAttribute( "background-color: " + value );
            if ( block.Count == 1 )
            {
               string name = block[0].Name;
               this._context.GetProperty( name ).AddDeclaredValues( declarations, block[0].Value, DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
         }

         value = element.GetAttributeValue( "height" );

         if ( value != null )
         {
            int height;
            if ( int.TryParse( value, out height ) )
            {
               CSSPropertyTable.Height.AddDeclaredValues( declarations, new DimensionValue( height, "px" ), DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
            else
            {
               int percentHeight;
               if ( value.EndsWith( "%" ) && int.TryParse( value.Substring( 0, value.Length - 1 ), out percentHeight ) )
               {
                  CSSPropertyTable.Height.AddDeclaredValues( declarations, new PercentValue( (double)percentHeight ), DeclarationOrigin.NormalAuthor, specificity, 0 );
               }
            }
         }

         // nowrap only needs to be present; its value is not read.
         if ( element.Attributes.Contains( "nowrap" ) )
         {
            CSSPropertyTable.WhiteSpace.AddDeclaredValues( declarations, "nowrap", DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         value = element.GetAttributeValue( "valign" );

         if ( value != null )
         {
            CSSPropertyTable.VerticalAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         value = element.GetAttributeValue( "width" );

         if ( value != null )
         {
            int width;
            if ( int.TryParse( value, out width ) )
            {
               CSSPropertyTable.Width.AddDeclaredValues( declarations, new DimensionValue( width, "px" ), DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
            else
            {
               int percent;
               if ( value.EndsWith( "%" ) && int.TryParse( value.Substring( 0, value.Length - 1 ), out percent ) )
               {
                  CSSPropertyTable.Width.AddDeclaredValues( declarations, new PercentValue( (double)percent ), DeclarationOrigin.NormalAuthor, specificity, 0 );
               }
            }
         }
      }

      /// <summary>
      /// Rows get text-align, background color and vertical-align from align, bgcolor and valign.
      /// </summary>
      private void GetDeclaredValuesFromPresentationalAttributes_Tr( List<DeclarationInfo> declarations, HtmlNode element )
      {
         SelectorSpecificity specificity = SelectorSpecificity.Zero;
         string value;

         value = element.GetAttributeValue( "align" );
         if ( value != null )
         {
            CSSPropertyTable.TextAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }

         value = element.GetAttributeValue( "bgcolor" );
         if ( value != null )
         {
            StyleDeclarationBlock block = StyleSheetParser.ParseCSSAttribute( "background-color: " + value );
            if ( block.Count == 1 )
            {
               string name = block[0].Name;
               this._context.GetProperty( name ).AddDeclaredValues( declarations, block[0].Value, DeclarationOrigin.NormalAuthor, specificity, 0 );
            }
         }

         value = element.GetAttributeValue( "valign" );
         if ( value != null )
         {
            CSSPropertyTable.VerticalAlign.AddDeclaredValues( declarations, value, DeclarationOrigin.NormalAuthor, specificity, 0 );
         }
      }

      /// <summary>
      /// Maps the legacy type codes to list-style-type keywords. The match is case-sensitive, which
      /// separates 'a' from 'A' and 'i' from 'I'. Any other text is returned unchanged, and the
      /// assertion only runs in debug builds.
      /// </summary>
      private static string GetListStyleTypeFromType( string typeValue )
      {
         switch ( typeValue )
         {
            // NOTE: list-style-types a / i could (most likely case) be a constant away from the valid spec, so simple mapping. 
            //       If they deviate from the spec much we can always make switches like above, but overkill probably
            case "1":
               return "decimal";
            case "a":
               return "lower-alpha";
            case "A":
               return "upper-alpha";
            case "i":
               return "lower-roman";
            case "I":
               return "upper-roman";
            default:
               // Easy typo check: uses strings and not custom types for flexibility, which would allow type="potato" to not match
               System.Diagnostics.Debug.Assert( typeValue == "disc" || typeValue == "circle" || typeValue == "square" || typeValue == "none" );
               return typeValue;
         }
      }

      /// <summary>
      /// Creates computed styles for the five pseudo-elements of element, but only for those that
      /// some included sheet's selector mentions. These styles are built directly by the factory,
      /// so they are neither cached nor shared. A null cascade, for example ::before without
      /// content, leaves the pseudo-element style unset.
      /// </summary>
      private void GetPseudoElementSpecifiedValues( HtmlNode element )
      {
         Dictionary<string, object> values;
         if ( IsPseudoElementPossible( PossiblePseudoElements.Before ) )
         {
            values = GetCascadedValues( element, PseudoElementType.Before );
            if ( values != null )
            {
               element.ComputedStyleForPseudoElementBefore = _context.ComputedStyleFactory.CreateComputedStyle( _context, values );
            }
         }

         if ( IsPseudoElementPossible( PossiblePseudoElements.After ) )
         {
            values = GetCascadedValues( element, PseudoElementType.After );
            if ( values != null )
            {
               element.ComputedStyleForPseudoElementAfter = _context.ComputedStyleFactory.CreateComputedStyle( _context, values );
            }
         }

         if ( IsPseudoElementPossible( PossiblePseudoElements.FirstLetter ) )
         {
            values = GetCascadedValues( element, PseudoElementType.FirstLetter );
            if ( values != null )
            {
               element.ComputedStyleForPseudoElementFirstLetter = _context.ComputedStyleFactory.CreateComputedStyle( _context, values );
            }
         }

         if ( IsPseudoElementPossible( PossiblePseudoElements.FirstLine ) )
         {
            values = GetCascadedValues( element, PseudoElementType.FirstLine );
            if ( values != null )
            {
               element.ComputedStyleForPseudoElementFirstLine = _context.ComputedStyleFactory.CreateComputedStyle( _context, values );
            }
         }

         if ( IsPseudoElementPossible( PossiblePseudoElements.Selection ) )
         {
            values = GetCascadedValues( element, PseudoElementType.Selection );
            if ( values != null )
            {
               element.ComputedStyleForPseudoElementSelection = _context.ComputedStyleFactory.CreateComputedStyle( _context, values );
            }
         }
      }

      /// <summary>
      /// First pass, depth first. It raises the nesting level and activates any sheets scoped to
      /// this node for the node and its descendants. It creates computed styles for elements and
      /// their pseudo-elements, then undoes the level and scope on the way out. Children receive
      /// the element's computed style as parentStyle.
      /// </summary>
      private void GetSpecifiedValuesRecursive( HtmlNode element, CSSComputedStyle parentStyle )
      {
         _currentNestingLevel++;
         bool insertedScope = false;

         List<StyleSheetInfo> scopedSheets;
         if ( _scopedStyleSheets.TryGetValue( element, out scopedSheets ) )
         {
            // The recorded scope level is this node's depth, so for normal origins declarations
            // from deeper scopes rank after shallower ones.
            _styleSheetsInScope.Add( new ScopedStyleSheets( scopedSheets, _currentNestingLevel ) );
            insertedScope = true;
         }

         switch ( element.NodeType )
         {
            // A text node shares its parent's style when the parent's display uses an inline box.
            // Otherwise, or when the parent is not an element, it falls through to the element
            // branch and gets its own style object, built from a null cascade since non-elements
            // have no declared values.
            case HtmlNodeType.Text:
               HtmlNode textParent = element.ParentNode;
               if ( textParent.NodeType != HtmlNodeType.Element )
               {
                  goto case HtmlNodeType.Element;
               }

               bool usesInlineBox = false;
               // PerformComputation points the Finalizing properties at the parent element and its
               // style, so the display value can be read from them.
               PerformComputation( textParent, parentStyle, () =>
               {
                  usesInlineBox = CSSUtilities.UsesInlineBox( (CSSDisplay)CSSPropertyTable.Display.GetComputedValue( this ) );
               } );

               if ( !usesInlineBox ) // E.g. Text nodes directly inside divs / inside line box in html and uninportant if not in line boxes
               {
                  goto case HtmlNodeType.Element;
               }

               element.ComputedStyle = parentStyle;

               break;
            case HtmlNodeType.Element:
               // Tables push a border flag before being cascaded, so their presentational handler
               // can set it, and pop it after all descendants, so cells see the innermost
               // enclosing table.
               bool ownsBorderCheck = _elementNameComparer.Equals( element.OriginalName, "table" );
               if ( ownsBorderCheck )
               {
                  _tablesHaveBorderAttribute.Push( false );
               }

               // The style is created before the children are visited because it is passed to them
               // as parentStyle and is part of their sharing key.
               CSSComputedStyle computedStyle = CreateComputedStyle( element, parentStyle );

               // Pseudo-element styles are built after the element's own style and before its
               // children.
               GetPseudoElementSpecifiedValues( element );

               if ( element.HasChildNodes )
               {
                  foreach ( HtmlNode child in element.ChildNodes )
                  {
                     GetSpecifiedValuesRecursive( child, computedStyle );
                  }
               }

               if ( ownsBorderCheck )
               {
                  _tablesHaveBorderAttribute.Pop();
               }

               break;
            // Top-level children of the document have no parent style.
            case HtmlNodeType.Document:
               foreach ( HtmlNode child in element.ChildNodes )
               {
                  GetSpecifiedValuesRecursive( child, null );
               }
               break;
            default:
               break;
         }

         _currentNestingLevel--;

         // Removes the group added on entry; the last entry is this node's group because
         // descendants remove theirs before returning.
         if ( insertedScope )
         {
            _styleSheetsInScope.RemoveAt( _styleSheetsInScope.Count - 1 );
         }
      }

      /// <summary>
      /// Puts a sheet at the very front of the global level-0 group, creating that group when the
      /// first entry is not at level 0, and scans it for pseudo-elements. The front position means
      /// its rules are visited before the other author sheets.
      /// </summary>
      private void InsertStyleSheetAtTopOfDocument( CSSStyleSheet styleSheet )
      {
         StyleSheetInfo info = new StyleSheetInfo( this, styleSheet );
         if ( _styleSheetsInScope.Count == 0 || _styleSheetsInScope[0].ScopeLevel != 0 )
         {
            _styleSheetsInScope.Insert( 0, new ScopedStyleSheets( new List<StyleSheetInfo>() { info }, 0 ) );
         }
         else
         {
            _styleSheetsInScope[0].StyleSheets.Insert( 0, info );
         }

         OnStyleSheetIncluded( styleSheet );
      }

      /// <summary>
      /// True when the flag's bit was set by any included sheet.
      /// </summary>
      private bool IsPseudoElementPossible( PossiblePseudoElements flag )
      {
         return ( _possiblePseudoElements & flag ) == flag;
      }

      /// <summary>
      /// Flags only accumulate; nothing clears them during the cascader's lifetime.
      /// </summary>
      private void OnPseudoElementStyled( PossiblePseudoElements flag )
      {
         _possiblePseudoElements |= flag;
      }

      /// <summary>
      /// Sets FinalizingElement and FinalizingComputedStyle, plus the parent style when element has
      /// a parent, then runs computation. Afterwards it sets them to null instead of restoring
      /// earlier values, so the properties are meaningful only inside the callback.
      /// </summary>
      private void PerformComputation( HtmlNode element, CSSComputedStyleBase computedStyle, Action computation )
      {
         // Quick utility method for TreeCascadeAcceptor to clean up this mess of functions
         if ( element.ParentNode != null )
         {
            FinalizingComputedStyleParent = element.ParentNode.ComputedStyle;
         }

         FinalizingElement = element;
         FinalizingComputedStyle = computedStyle;

         computation();

         FinalizingComputedStyle = null;
         FinalizingElement = null;

         if ( element.ParentNode != null )
         {
            FinalizingComputedStyleParent = null;
         }
      }

      /// <summary>
      /// Records the pseudo-elements that the sheet's rules could style, including imports and
      /// media blocks whose media match. Once all five flags are set, scanning stops at once.
      /// </summary>
      private void OnStyleSheetIncluded( CSSStyleSheet styleSheet )
      {
         foreach ( Rule rule in styleSheet.Rules )
         {
            if ( _possiblePseudoElements == PossiblePseudoElements.All )
            {
               // ISSUE: Could get really slow for very large number of rules and all known pseudo-elements, but likely fine since:
               // Only equals select if there's an id / class at the end 
               // AND even if (for some reason) selectors that only check class or id go first and can't cancel, 
               // "before" selector stuff has to be specified which is rare enough to be a none issue, and tag filter flattening for rules improve it somewhat more
               // PERFORMANCE Timed: File article / Discarded_jun_25_#2
               return; // Done
            }

            rule.Accept( _possiblePseudoElementRuleVisitor );
         }
      }

      #endregion  // Private methods
   }
}
