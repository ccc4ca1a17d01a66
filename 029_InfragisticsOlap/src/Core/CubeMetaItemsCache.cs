/*
 * Caches cube metadata and the members loaded so far, so they can be found by unique name, by
 * ordinal, by level or by parent. AddMember is the only way members enter the cache, and it fills
 * all four member indexes at once. The loaded flags for levels and hierarchies are separate from
 * the member lists and are only set by callers, never cleared. Measure and KPI lookups search the
 * Measures and KpiMeasures sequences on first use and then remember each hit, so those properties
 * must be assigned before lookups.
 */
using Infragistics.Olap.Core.Data;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Olap.Core
{
    internal class CubeMetaItemsCache
    {
        /// <summary>
        /// Maps a member unique name to its ordinal and the member, and decides whether AddMember
        /// treats a member as new.
        /// </summary>
        private IDictionary<string, System.Tuple<int, Member>> _membersCache = new Dictionary<string, System.Tuple<int, Member>>();
        /// <summary>
        /// Reverse index of _membersCache, from ordinal to member; both are always written
        /// together.
        /// </summary>
        private IDictionary<int, Member> _membersIdCache = new Dictionary<int, Member>();
        private IDictionary<string, IList<Member>> _membersForLevels = new Dictionary<string, IList<Member>>();
        /// <summary>
        /// Keyed by parent unique name; holds the members added under that parent, in insertion
        /// order.
        /// </summary>
        private IDictionary<string, IList<Member>> _membersForMember = new Dictionary<string, IList<Member>>();
        private IDictionary<string, Measure> _measuresCache = new Dictionary<string, Measure>();
        private IDictionary<string, KpiMeasure> _kpiMeasuresCache = new Dictionary<string, KpiMeasure>();
        private IDictionary<string, bool> _loadedLevels = new Dictionary<string, bool>();
        private IDictionary<string, bool> _loadedHierarchies = new Dictionary<string, bool>();

        public IEnumerable<Measure> Measures { get; set; }
        public IEnumerable<KpiMeasure> KpiMeasures { get; set; }
        public IEnumerable<Dimension> DimensionItems { get; set; }
        public IEnumerable<Hierarchy> HierarchyItems { get; set; }
        public IEnumerable<Level> LevelItems { get; set; }
        public IEnumerable<Kpi> Kpis { get; set; }
        public IEnumerable<MeasureGroupDimension> MeasureGroupDimensions { get; set; }
        public MeasureGroupMetaItemsCache MeasureGroupDimensionsCache { get; set; }

        public bool IsLevelLoaded(string levelUniqueName)
        {
            bool res;
            // Levels never marked, and any unknown name, read as not loaded.
            if (!_loadedLevels.TryGetValue(levelUniqueName, out res))
                return false;

            return res;
        }

        public void SetIsLevelLoaded(string levelUniqueName)
        {
            this._loadedLevels[levelUniqueName] = true;
        }

        public bool IsHierarchyLoaded(string hierarchyUniqueName)
        {
            bool res;
            if (!this._loadedHierarchies.TryGetValue(hierarchyUniqueName, out res))
            {
                return false;
            }

            return res;
        }

        public void SetIsHierarchyLoaded(string hierarchyUniqueName)
        {
            this._loadedHierarchies[hierarchyUniqueName] = true;
            // LevelItems must be assigned before this call; each level whose hierarchy name
            // matches is also marked loaded.
            foreach (var level in this.LevelItems.Where(l => l.HierarchyUniqueName == hierarchyUniqueName))
            {
                this.SetIsLevelLoaded(level.UniqueName);
            }
        }

        public bool IsMemberLoaded(string levelUniqueName)
        {
            // True once at least one member has been added whose parent unique name equals the
            // given string.
            return _membersForMember.ContainsKey(levelUniqueName);
        }

        public int AddMember(Member member)
        {
            System.Tuple<int, Member> memberOrdinal;
            // A member already cached by unique name is not re-indexed; its existing ordinal is
            // returned.
            if (!_membersCache.TryGetValue(member.UniqueName, out memberOrdinal))
            {
                // Ordinals follow insertion order because no entry is ever removed: the first
                // member gets 0 and the second 1, and re-adding the first returns 0 again.
                int id = _membersCache.Count;
                memberOrdinal = new System.Tuple<int, Member>(id, member);
                _membersCache[member.UniqueName] = memberOrdinal;
                _membersIdCache[id] = member;
                IList<Member> members;
                if (!_membersForLevels.TryGetValue(member.LevelUniqueName, out members))
                {
                    members = new ArrayListCollection<Member>();
                    _membersForLevels[member.LevelUniqueName] = members;
                }

                // Members with a null or empty parent name, such as top-level members, are indexed
                // by level only.
                if (!string.IsNullOrEmpty(member.ParentUniqueName))
                {
                    IList<Member> membersForLevel;
                    if (!_membersForMember.TryGetValue(member.ParentUniqueName, out membersForLevel))
                    {
                        membersForLevel = new List<Member>();
                        _membersForMember[member.ParentUniqueName] = membersForLevel;
                    }

                    membersForLevel.Add(member);
                }

                members.Add(member);
            }

            return memberOrdinal.Item1;
        }

        public bool TryGetMemberOrdinal(string memberUniqueName, out int memberOrdinal)
        {
            System.Tuple<int, Member> member;
            if (_membersCache.TryGetValue(memberUniqueName, out member))
            {
                memberOrdinal = member.Item1;
                return true;
            }

            // A miss yields -1, which never collides with a real ordinal since ordinals start at
            // 0.
            memberOrdinal = -1;
            return false;
        }

        public bool TryGetMember(string memberUniqueName, out Member member)
        {
            System.Tuple<int, Member> memberOrdinal;
            if (_membersCache.TryGetValue(memberUniqueName, out memberOrdinal))
            {
                member = memberOrdinal.Item2;
                return true;
            }

            member = null;
            return false;
        }

        public bool TryGetMember(int memberId, out Member member)
        {
            return _membersIdCache.TryGetValue(memberId, out member);
        }

        public bool TryGetMembersForMember(string levelUniqueName, out IList<Member> members)
        {
            return _membersForMember.TryGetValue(levelUniqueName, out members);
        }

        public bool TryGetMembersForLevel(string levelUniqueName, out IList<Member> members)
        {
            return _membersForLevels.TryGetValue(levelUniqueName, out members);
        }

        public bool TryGetMeasure(string uniqueName, out Measure measure)
        {
            if (!_measuresCache.TryGetValue(uniqueName, out measure))
            {
                // Misses are not cached, so every lookup of an unknown name searches Measures
                // again.
                measure = Measures.Where(m => m.UniqueName == uniqueName).FirstOrDefault();
                if (measure == null)
                    return false;

                _measuresCache.Add(uniqueName, measure);
            }

            return true;
        }

        public bool TryGetKpiMeasure(string uniqueName, out KpiMeasure measure)
        {
            if (!_kpiMeasuresCache.TryGetValue(uniqueName, out measure))
            {
                // Same lazy lookup as TryGetMeasure, over KpiMeasures and its own cache.
                measure = KpiMeasures.Where(m => m.UniqueName == uniqueName).FirstOrDefault();
                if (measure == null)
                    return false;

                _kpiMeasuresCache.Add(uniqueName, measure);
            }

            return true;
        }
    }
}
