using System;
using System.Text.Json;
using System.Text.Json.Serialization;
using System.Windows.Media;

namespace CydaLin.LogicOnly.Common
{
    /// <summary>
    /// Writes a brush as the string of its colour ("#FF008B8B") and reads such a string, or a
    /// colour name, back into a solid brush, as TorsatraNodeStyles saves and loads its file.
    /// </summary>
    public class BrushJsonConverter : JsonConverter<Brush>
    {
        public override Brush Read(ref Utf8JsonReader reader, Type typeToConvert, JsonSerializerOptions options)
        {
            return new SolidColorBrush((Color)ColorConverter.ConvertFromString(reader.GetString()));
        }

        public override void Write(Utf8JsonWriter writer, Brush value, JsonSerializerOptions options)
        {
            writer.WriteStringValue(value.ToString());
        }
    }
}
