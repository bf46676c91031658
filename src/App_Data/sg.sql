-- The help desk's shipping guarantees and the procedure the SG grid calls, with sample rows.
DROP FUNCTION IF EXISTS pr_hd_sg_GetSgList;
DROP TABLE IF EXISTS sg;
CREATE TABLE sg ("SGID" text PRIMARY KEY, "AccountId" text, "ShippingDocumentNo" text, "SgStatus" text,
  "ShipmentDate" date, "ApplicantName" text, "CreatedBy" text, "GoodsDescription" text);

CREATE FUNCTION pr_hd_sg_GetSgList("AccountId" text, "SGStatus" text) RETURNS SETOF sg LANGUAGE sql AS
  'SELECT * FROM sg WHERE "AccountId" = $1 AND "SgStatus" = $2 ORDER BY "SGID"';

INSERT INTO sg SELECT 'SG' || (1000 + i), '100', 'SD-' || (1000 + i), CASE WHEN i > 13 THEN 'Issued' ELSE 'Pending' END,
  date '2026-11-01' + i, 'Applicant ' || i, 'officer1', 'Goods ' || i FROM generate_series(1, 16) i;
INSERT INTO sg VALUES ('SG2001', '200', 'SD-2001', 'Pending', '2026-10-05', 'Harbour Foods', 'officer2', 'Rice');
