/*
 * Treats two levels as the same when they carry the same Name, the way the report getters match
 * levels (LvswGFAAObj names against each row's Level.Name).
 */
using System.Collections.Generic;

namespace Phase2.Model.Levels
{
    public class RevitLvComparer : IEqualityComparer<Level>
    {
        public bool Equals(Level x, Level y) => x?.Name == y?.Name;

        public int GetHashCode(Level obj) => obj?.Name?.GetHashCode() ?? 0;
    }
}
