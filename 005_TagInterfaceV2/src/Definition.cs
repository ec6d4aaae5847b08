using System;
using System.Collections.Generic;
using System.Reflection;
using System.Text;

namespace TagInterfaceV2
{
    /// <summary>
    /// An ordered list of fields; list order is the on-disk order. Load and Save run three passes:
    /// plain fields and reflexive headers, then block and out-of-block payloads, then in-block Data
    /// and TagReference payloads.
    /// </summary>
    public class Definition : List<Field>, ICloneable
    {
        private Field parentField;

        public Field ParentField
        {
            get { return parentField; }
            set { parentField = value; }
        }

        /// <summary>
        /// "Clones" the current list, returning an empty version
        /// </summary>
        /// <returns></returns>
        public Definition NewInstance()
        {
            // This test looks one level deep only. A type derived from a derived definition counts
            // as plain and is rebuilt field by field.
            Definition value;
            // If we aren't of this type, we need to get the derived type and create a new definition.
            if (GetType().BaseType == typeof(Definition))
            {
                // Get the derived type's constructor
                ConstructorInfo ctor = GetType().GetConstructors()[0];
                // Invoke the constructor to give us a new instance
                value = ctor.Invoke(null) as Definition;
                // Only this path copies parentField onto the new definition. The plain path below
                // leaves it unset.
                value.parentField = parentField;
                return value;
            }

            // Since we are in here, we aren't a derived type. create a new blank instance
            value = new Definition();
            // For each field in our current instance, create a new blank field and
            // add it to our newly created type. Blocks will need to reference to the
            // instance of a definition rather than that of one of our fields.
            for (int i = 0; i < Count; i++)
            {
                // Checks run in chain order, and a field type not listed is skipped, leaving the
                // new definition shorter. A Block gets a fresh empty block over the same
                // definition object. A Data takes this definition's parentField.
                if (this[i] is Angle)
                    value.Add(new Angle());
                else if (this[i] is AngleBounds)
                    value.Add(new AngleBounds());
                else if (this[i] is Block)
                    value.Add(new Block((this[i] as Block).Definition, (this[i] as Block).MaxIndex));
                else if (this[i] is BlockIndex)
                    value.Add(new BlockIndex((this[i] as BlockIndex).Type));
                else if (this[i] is ByteInteger)
                    value.Add(new ByteInteger());
                else if (this[i] is Color)
                    value.Add(new Color());
                else if (this[i] is Data)
                {
                    Data data = new Data(parentField, (this[i] as Data).Type);
                    value.Add(data);
                    data.ParentField = parentField;
                }
                else if (this[i] is Enum)
                    value.Add(new Enum((this[i] as Enum).Type));
                else if (this[i] is Flags)
                    value.Add(new Flags((this[i] as Flags).Type));
                else if (this[i] is LongInteger)
                    value.Add(new LongInteger());
                else if (this[i] is Pad)
                    value.Add(new Pad((this[i] as Pad).Value));
                else if (this[i] is Point2D)
                    value.Add(new Point2D());
                else if (this[i] is Real)
                    value.Add(new Real());
                else if (this[i] is RealBounds)
                    value.Add(new RealBounds());
                else if (this[i] is RealColor)
                    value.Add(new RealColor((this[i] as RealColor).Type));
                else if (this[i] is RealEulerAngles2D)
                    value.Add(new RealEulerAngles2D());
                else if (this[i] is RealEulerAngles3D)
                    value.Add(new RealEulerAngles3D());
                else if (this[i] is RealFraction)
                    value.Add(new RealFraction());
                else if (this[i] is RealFractionBounds)
                    value.Add(new RealFractionBounds());
                else if (this[i] is RealPlane2D)
                    value.Add(new RealPlane2D());
                else if (this[i] is RealPlane3D)
                    value.Add(new RealPlane3D());
                else if (this[i] is RealPoint2D)
                    value.Add(new RealPoint2D());
                else if (this[i] is RealPoint3D)
                    value.Add(new RealPoint3D());
                else if (this[i] is RealQuaternion)
                    value.Add(new RealQuaternion());
                else if (this[i] is RealVector2D)
                    value.Add(new RealVector2D());
                else if (this[i] is RealVector3D)
                    value.Add(new RealVector3D());
                else if (this[i] is Rectangle2D)
                    value.Add(new Rectangle2D());
                else if (this[i] is ShortInteger)
                    value.Add(new ShortInteger());
                else if (this[i] is ShortIntegerBounds)
                    value.Add(new ShortIntegerBounds());
                else if (this[i] is String)
                    value.Add(new String((this[i] as String).Type));
                else if (this[i] is Skip)
                    value.Add(new Skip((this[i] as Skip).Value));
                else if (this[i] is StringID)
                    value.Add(new StringID());
                else if (this[i] is Tag)
                    value.Add(new Tag());
                else if (this[i] is TagReference)
                    value.Add(new TagReference() );
            }
            return value;
        }
        public Field this[int index]
        {
            get { return base[index]; }
            set { base[index] = value; }
        }

        /// <summary>
        /// Converts this definitions into a derived definition.
        /// The newly created type must have the same number of elements, and each have the same value type
        /// </summary>
        /// <typeparam name="T">Target definition type</typeparam>
        /// <param name="type">Not used, has to do with collecting an enum for types returned</param>
        /// <returns>Derived definition</returns>
        public T ToDefinition<T>(T type) where T : Definition, new()
        {
            // get the type
            Type t = typeof(T);

            // if so, then we are the same type so we don't need to do anything
            if (t == null || GetType() == t)
                return this as T;

            // Gdt the type constructor, definition holder, and Field count
            ConstructorInfo ctor = t.GetConstructors()[0];
            // The field count comes from this definition. The target's constructor must already
            // create at least that many fields, each accepting the source's FieldValue. For
            // example, copying 5 fields into a 4-field target throws at index 4.
            int Fields = base.Count;

            Definition target;
            // Create the new instance
            target = ctor.Invoke(null) as Definition;

            // Copy the field values over to the new instance
            for (int i = 0; i < Fields; i++)
                target[i].FieldValue = this[i].FieldValue;

            // return the converted field.
            return target as T;
        }
        public override string ToString()
        {
            StringBuilder builder = new StringBuilder();
            // Gives the full type name, then each field's short type name, comma-separated, e.g.
            // "TagInterfaceV2.Definition,Real,Block".
            builder.Append(GetType());
            foreach (object obj in this)
                builder.Append("," + obj.GetType().Name);
            return builder.ToString();
        }

        // Add functions. These are for safer typecasting using the Definition.cs type.
        public void Add(Angle value) { base.Add(value); }
        public void Add(AngleBounds value) { base.Add(value); }

        /// <summary>
        /// Block and Data take parentField at the moment they are added. Setting ParentField later
        /// does not reach fields already in the list.
        /// </summary>
        public void Add(Block value)
        {
            value.ParentField = parentField;
            base.Add(value);
        }
        public void Add(BlockIndex value) { base.Add(value); }
        public void Add(ByteInteger value) { base.Add(value); }
        public void Add(Color value) { base.Add(value); }

        public void Add(Data value)
        {
            value.ParentField = parentField;
            base.Add(value);
        }

        public void Add(Enum value) { base.Add(value); }
        public void Add(Flags value) { base.Add(value); }
        public void Add(LongInteger value) { base.Add(value); }
        public void Add(Pad value) { base.Add(value); }
        public void Add(Point2D value) { base.Add(value); }
        public void Add(Real value) { base.Add(value); }
        public void Add(RealBounds value) { base.Add(value); }
        public void Add(RealColor value) { base.Add(value); }

        public void Add(RealEulerAngles2D value) { base.Add(value); }
        public void Add(RealEulerAngles3D value) { base.Add(value); }
        public void Add(RealFraction value) { base.Add(value); }
        public void Add(RealFractionBounds value) { base.Add(value); }
        public void Add(RealPlane2D value) { base.Add(value); }
        public void Add(RealPlane3D value) { base.Add(value); }
        public void Add(RealPoint2D value) { base.Add(value); }
        public void Add(RealPoint3D value) { base.Add(value); }
        public void Add(RealQuaternion value) { base.Add(value); }
        public void Add(RealVector2D value) { base.Add(value); }
        public void Add(RealVector3D value) { base.Add(value); }
        public void Add(Rectangle2D value) { base.Add(value); }
        public void Add(ShortInteger value) { base.Add(value); }
        public void Add(ShortIntegerBounds value) { base.Add(value); }
        public void Add(Skip value) { base.Add(value); }
        public void Add(String value) { base.Add(value); }
        public void Add(StringID value) { base.Add(value); }
        public void Add(Tag value) { base.Add(value); }
        public void Add(TagReference value) { base.Add(value); }

        /// <summary>
        /// Unlisted iop values do nothing. Pass order must match Save, because stream positions
        /// depend on it.
        /// </summary>
        internal void Load(EndianReader input, IOProcess iop)
        {
            switch (iop)
            {
                default:
                    break;
                // Fields are handled in list order: plain fields are read whole, and reflexive
                // fields read only their header.
                case IOProcess.NoReflexive:
                    foreach(Field field in (IList<Field>)this)
                    {
                        if (!field.IsReflexive)
                            field.Load(input);
                        else
                            field.LoadReflexive(input);
                    }
                    break;
                // Block bodies come first in this pass, together with reflexive fields stored
                // outside the block, still in list order.
                case IOProcess.BlockDataBlocks:
                    // Data from blocks comes after the definition is saved

                    foreach (Field field in (IList<Field>)this)
                        if (field is Block)
                            field.Load(input);
                        else if (field.IsReflexive && !field.IsInline)
                            field.Load(input);
                    break;
                // Only in-block Data and TagReference payloads are read here.
                case IOProcess.BlockDataOther:
                    // Block data. this is after both the parent block AND child block definitions are comitted

                    foreach (Field field in (IList<Field>)this)
                        if (field is Data || field is TagReference)
                            if (field.IsInline)
                                field.Load(input);
                    break;
            }
        }

        /// <summary>
        /// Runs all three passes on this definition alone. A block's elements instead run each pass
        /// across every element before starting the next.
        /// </summary>
        public void Load(EndianReader input)
        {
            Load(input, IOProcess.NoReflexive);
            Load(input, IOProcess.BlockDataBlocks);
            Load(input, IOProcess.BlockDataOther);
        }

        /// <summary>
        /// Mirrors Load pass for pass. Changing one side without the other breaks reading back what
        /// was written.
        /// </summary>
        internal void Save(EndianWriter output, IOProcess iop)
        {
            switch (iop)
            {
                default:
                    break;
                case IOProcess.NoReflexive:
                    foreach (Field field in (IList<Field>)this)
                    {
                        if (!field.IsReflexive)
                            field.Save(output);
                        else
                            field.SaveReflexive(output);
                    }
                    break;
                case IOProcess.BlockDataBlocks:
                    // Data from blocks comes after the definition is comitted
                    foreach (Field field in (IList<Field>)this)
                        if (field is Block)
                            field.Save(output);
                        else if (field.IsReflexive && !field.IsInline)
                            field.Save(output);

                    break;
                case IOProcess.BlockDataOther:
                    // Block data. this is after both the parent block AND child block definitions are comitted
                    foreach (Field field in (IList<Field>)this)
                        if (field is Data || field is TagReference)
                            if (field.IsInline)
                                field.Save(output);
                    break;
            }
        }

        public void Save(EndianWriter output)
        {
            Save(output, IOProcess.NoReflexive);
            Save(output, IOProcess.BlockDataBlocks);
            Save(output, IOProcess.BlockDataOther);
        }

        /// <summary>
        /// A derived definition is rebuilt by its constructor, and each slot is then replaced with
        /// a clone, so that constructor must create at least Count fields. A plain definition
        /// clones field by field. parentField is not copied in either case.
        /// </summary>
        public object Clone()
        {
            Definition value;
            if (GetType().BaseType == typeof(Definition))
            {
                ConstructorInfo ctor = GetType().GetConstructors()[0];
                value = ctor.Invoke(null) as Definition;

                for (int i = 0; i < Count; i++)
                    value[i] = this[i].Clone() as Field;
            }
            else
            {
                value = new Definition();

                foreach (Field field in this)
                    value.Add(field.Clone() as Field);
            }
            return value;
        }
    }
}
