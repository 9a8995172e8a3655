/*
 * Carries numeric limits for a property: bounds, whether the minimum is exclusive, and an optional
 * step from which the rounding flag and decimal places are derived. The step defaults to NaN,
 * which means no rounding.
 */
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes
{
    [AttributeUsage(AttributeTargets.Property)]
    public class SchemaNumberValueAttribute : SchemaValueAttribute
    {
        /// <summary>
        /// 最小值
        /// </summary>        
        public double MinValue { get; private set; }
        /// <summary>
        /// 最大值
        /// </summary>
        public double MaxValue { get; private set; }
        /// <summary>
        /// 倍数
        /// </summary>
        private double MultipleOf { get; set; }
        /// <summary>
        /// 是否排除最小值
        /// </summary>
        public bool ExclusiveMinimum { get; set; }
        /// <summary>
        /// 是否需要舍入
        /// </summary>
        public bool RequiresRounding
        {
            get
            {
                // Only a step set through a constructor makes this true; the default NaN leaves it
                // false.
                return (!Double.IsNaN(this.MultipleOf));
            }
        }
        /// <summary>
        /// 保留小数位
        /// </summary>
        public int DecimalPlaces
        {
            get
            {
                if (this.RequiresRounding == true)
                {
                    // Decimal places are log10 of the reciprocal of the step, rounded to the
                    // nearest integer: a step of 0.01 gives log10(100) = 2, and 0.05 gives
                    // log10(20) ≈ 1.30, so 1.
                    return Convert.ToInt32(Math.Log10(1.0d / this.MultipleOf));
                }

                return 0;
            }
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        public SchemaNumberValueAttribute(bool isRequired = false, double minValue = Double.MinValue, double maxValue = Double.MaxValue, double multipleOf = Double.NaN, bool exclusiveMinimum = false) : base(isRequired)
        {
            this.MinValue = minValue;
            this.MaxValue = maxValue;

            // The second constructor passes decimalAccuracy here, so it becomes the step.
            this.MultipleOf = multipleOf;
            this.ExclusiveMinimum = exclusiveMinimum;
        }

        /// <summary>
        /// The same limits under the names other schema files use: decimalAccuracy is the step.
        /// </summary>
        public SchemaNumberValueAttribute(double minNumber, double maxNumber, double decimalAccuracy, bool isMandatory)
            : this(isMandatory, minNumber, maxNumber, decimalAccuracy)
        {
        }
    }
}
