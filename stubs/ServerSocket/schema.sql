-- Stand-in schema for the server socket's databases: headquarters ("smarthq") and branch
-- ("smartbranch") are both loaded from this file. The product's real databases are SQL Server
-- with the product's full schema; this is a small PostgreSQL replacement holding only the tables
-- and procedures that the client's jobs use. The stand-in runs the client's "Exec name a, b" as
-- SELECT * FROM name(a, b), so every procedure is a function with its arguments in the client's
-- order (text s, numeric n, timestamp d/t; the stock copy's 101 arguments come as one text[], see
-- there). Names are unquoted, so PostgreSQL keeps them lower case.

-- T-SQL the client's plain SQL uses: GetDate(), NEWID(), string "+" and GetDate()-3 (days).
CREATE FUNCTION getdate() RETURNS timestamp LANGUAGE sql AS 'SELECT now()::timestamp';
CREATE FUNCTION newid() RETURNS text LANGUAGE sql AS 'SELECT gen_random_uuid()::text';
CREATE FUNCTION tsqlconcat(text, text) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT $1 || $2';
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = tsqlconcat);
CREATE FUNCTION tsqlminusdays(timestamp, integer) RETURNS timestamp LANGUAGE sql IMMUTABLE
  AS 'SELECT $1 - make_interval(days => $2)';
CREATE OPERATOR - (LEFTARG = timestamp, RIGHTARG = integer, FUNCTION = tsqlminusdays);

-- Login, version check, companies, registered client sockets and their sync rows.
CREATE TABLE acuser (acuserid text PRIMARY KEY, password text);
CREATE TABLE acsystem (systemversion text, systembuildnumber text, smartsqlclientsocketcompatibleversion text);
CREATE TABLE accompany (accompanyid text PRIMARY KEY, accompanyname text);
CREATE TABLE acclientsocketsubcomp (acclientsocketsubcompid text PRIMARY KEY, acclientsocketsubcompdesc text,
  accompanyid text, createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0);
CREATE TABLE acclientsocketsubcompsyncas (acclientsocketsubcompid text, acclientsocketsubcompsyncid text,
  syncautorunenabled text DEFAULT 'N', syncautoruninminute numeric DEFAULT 60,
  lastsyncdate timestamp DEFAULT '1900-01-01', PRIMARY KEY (acclientsocketsubcompid, acclientsocketsubcompsyncid));
CREATE TABLE acclientsocketsubcompsyncasprocesslog (acclientsocketsubcompid text, acclientsocketsubcompsyncid text,
  syncdate timestamp, syncstarttime timestamp, syncendtime timestamp, syncstatus text, synctriggermethod text,
  synclog text, createdate timestamp DEFAULT getdate());
-- The stand-in records here each call of a procedure this file does not define (the postings).
CREATE TABLE procedurecalllog (procname text, args text, calldate timestamp DEFAULT now());

-- Master data copied from headquarters to the branch. Columns are in the order of each
-- ...AddNewUpdateExists procedure's arguments, which is also what its ...Select returns.
CREATE TABLE acarea (acareaid text PRIMARY KEY, acareadesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE accurrency (accurrencyid text PRIMARY KEY, accurrencydesc text, currencysymbol text,
  createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0, currencyrate numeric DEFAULT 0);
CREATE TABLE accusgroup (accusgroupid text PRIMARY KEY, accusgroupdesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE accusudgroup (accusudgroupid text PRIMARY KEY, accusudgroupdesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE accustomer (accustomerid text PRIMARY KEY, accustomername text, actermid text,
  acareaid text, accusgroupid text, accusudgroupid text, billingaddress1 text, billingaddress2 text,
  billingaddress3 text, billingaddress4 text, billingtel1 text, billingtel2 text, billingfax1 text,
  billingfax2 text, billingpostalcode text, billingcontact1 text, billingcontact2 text,
  billingemail text, billinghomepage text, isactive text, notes text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0, accustomernickname text, dateofbirth timestamp, ismember text,
  gender text, memberno text, mobileno text, identityno text, memberjoindate timestamp,
  memberexpiredate timestamp, membermarriagedate timestamp, acmemberethnicid text,
  acmemberincomeid text, acmemberoccupationid text, memberpointbalance numeric DEFAULT 0,
  memberpointaccumulated numeric DEFAULT 0, pricecode text, acsalesmanid text, accurrencyid text,
  isallowprintstatement text, isallowexceedcreditterm text, isallowexceedcreditlimit text,
  localcreditlimit numeric DEFAULT 0, localbalanceamount numeric DEFAULT 0, isgstregister text, gstregisternumber text,
  businessregisternumber text, actaxid text, isallowcreditsalesforpos text);
CREATE TABLE acmemberethnic (acmemberethnicid text PRIMARY KEY, acmemberethnicdesc text,
  createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0);
CREATE TABLE acmemberincome (acmemberincomeid text PRIMARY KEY, acmemberincomedesc text,
  createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0);
CREATE TABLE acmemberoccupation (acmemberoccupationid text PRIMARY KEY, acmemberoccupationdesc text,
  createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0);
CREATE TABLE acpospurchasehistorysource (acpospurchasehistorysourceid text PRIMARY KEY,
  acpospurchasehistorysourcedesc text, databasename text, isactive text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acsalesman (acsalesmanid text PRIMARY KEY, acsalesmanname text, acsalesmangroupid text,
  smphonenumber text, smemail text, smcountry text, smregion text, smcity text, smpostalcode text,
  smaddress text, smnotes text, createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0, active text,
  commissionpercentage numeric DEFAULT 0);
CREATE TABLE acsalesmangroup (acsalesmangroupid text PRIMARY KEY, acsalesmangroupdesc text,
  createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0);
CREATE TABLE acstockbrand (acstockbrandid text PRIMARY KEY, acstockbranddesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0, matrixbrandstockid text, matrixbrandbarcode text);
CREATE TABLE acstockcategory (acstockcategoryid text PRIMARY KEY, acstockcategorydesc text,
  createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0, matrixcategorystockid text,
  matrixcategorybarcode text);
CREATE TABLE acstockcolor (acstockcolorid text PRIMARY KEY, acstockcolordesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0, matrixcolorstockid text, matrixcolorbarcode text);
CREATE TABLE acstockgroup (acstockgroupid text PRIMARY KEY, acstockgroupdesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0, matrixgroupstockid text, matrixgroupbarcode text);
CREATE TABLE acstocksize (acstocksizeid text PRIMARY KEY, acstocksizedesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0, matrixsizestockid text, matrixsizebarcode text);
CREATE TABLE acstockudgroup1 (acstockudgroup1id text PRIMARY KEY, acstockudgroup1desc text,
  createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0, matrixudgroup1stockid text,
  matrixudgroup1barcode text);
CREATE TABLE acstockudgroup2 (acstockudgroup2id text PRIMARY KEY, acstockudgroup2desc text,
  createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0, matrixudgroup2stockid text,
  matrixudgroup2barcode text);
CREATE TABLE acstockudgroup3 (acstockudgroup3id text PRIMARY KEY, acstockudgroup3desc text,
  createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0, matrixudgroup3stockid text,
  matrixudgroup3barcode text);
CREATE TABLE acstockuom (acstockuomid text PRIMARY KEY, acstockuomdesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acsupgroup (acsupgroupid text PRIMARY KEY, acsupgroupdesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acsupudgroup (acsupudgroupid text PRIMARY KEY, acsupudgroupdesc text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acsupplier (acsupplierid text PRIMARY KEY, acsuppliername text, actermid text,
  accurrencyid text, acsupgroupid text, acsupudgroupid text, billingaddress1 text,
  billingaddress2 text, billingaddress3 text, billingaddress4 text, billingtel1 text,
  billingtel2 text, billingfax1 text, billingfax2 text, billingpostalcode text,
  billingcontact1 text, billingcontact2 text, billingemail text, billinghomepage text,
  isactive text, notes text, createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0, isgstregister text,
  gstregisternumber text, isgstselfbilled text, gstselfbilledapprovalnumber text,
  businessregisternumber text, actaxid text, acsuppliernickname text,
  purchasepriceisgstinclusive text);
CREATE TABLE acterm (actermid text PRIMARY KEY, actermdesc text, termdays numeric DEFAULT 0, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acstockcompany (acstockcompanyid text PRIMARY KEY, accompanyid text, acstockid text,
  acstockuomid text, stockdescription1 text, stockdescription2 text, stockuomrate numeric DEFAULT 0,
  stockcost numeric DEFAULT 0, stockreferencecost numeric DEFAULT 0, stockprice1 numeric DEFAULT 0, stockprice2 numeric DEFAULT 0,
  stockprice3 numeric DEFAULT 0, stockprice4 numeric DEFAULT 0, stockprice5 numeric DEFAULT 0, stockgovernmenttaxrate numeric DEFAULT 0,
  accostingmethodid text, stockbarcode text, acstocktypeid text, acstockbrandid text,
  acstockcategoryid text, acstockgroupid text, acstockcolorid text, acstocksizeid text,
  acstockudgroup1id text, acstockudgroup2id text, acstockudgroup3id text,
  stockisnotallowdiscount text, stockisactive text, stockisopenprice text, stockisopenquantity text,
  stockisweightitem text, stocknotes text, isstocknotesaddtosales text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0, stockarticleno text, pricesellalertlevelminvalue numeric DEFAULT 0,
  pricesellalertlevelmaxvalue numeric DEFAULT 0, pricepurchasealertlevelminvalue numeric DEFAULT 0,
  pricepurchasealertlevelmaxvalue numeric DEFAULT 0, quantityalertlevelonsell numeric DEFAULT 0,
  quantityalertlevelonpurchase numeric DEFAULT 0, quantityminimumlevel numeric DEFAULT 0, quantitymaximumlevel numeric DEFAULT 0,
  quantityreorderlevel numeric DEFAULT 0, quantityreoderdefaultvalue numeric DEFAULT 0, quantitynormallevel numeric DEFAULT 0,
  isenablepricesellalertlevelmin text, isenablepricesellalertlevelmax text,
  isenablepricepurchasealertlevelmin text, isenablepricepurchasealertlevelmax text,
  isenablequantityalertlevelonsell text, isenablequantityalertlevelonpurchase text,
  stockisautobom text, stockisserialnumber text, stockisconsignin text, stockisbn text,
  acstockuomidbaseid text, actaxidsupply text, actaxidpurchase text, stockisgstinclusive text,
  stockprice2isgstinclusive text, stockprice3isgstinclusive text, stockprice4isgstinclusive text,
  stockprice5isgstinclusive text, isenableservicecharge text, acstockglpostingid text,
  stockrootuomcost numeric DEFAULT 0, stockrootuomrate numeric DEFAULT 0, commissionbyamountstockprice1 numeric DEFAULT 0,
  commissionbyamountstockprice2 numeric DEFAULT 0, commissionbyamountstockprice3 numeric DEFAULT 0,
  commissionbyamountstockprice4 numeric DEFAULT 0, commissionbyamountstockprice5 numeric DEFAULT 0,
  commissionbypercentstockprice1 numeric DEFAULT 0, commissionbypercentstockprice2 numeric DEFAULT 0,
  commissionbypercentstockprice3 numeric DEFAULT 0, commissionbypercentstockprice4 numeric DEFAULT 0,
  commissionbypercentstockprice5 numeric DEFAULT 0, stockpricemarkupbypercent numeric DEFAULT 0,
  stockprice1profitmarginpercent numeric DEFAULT 0, stockprice2profitmarginpercent numeric DEFAULT 0,
  stockprice3profitmarginpercent numeric DEFAULT 0, stockprice4profitmarginpercent numeric DEFAULT 0,
  stockprice5profitmarginpercent numeric DEFAULT 0, stockpricemarkupoption text, copyifnewstockcost text,
  copyifnewstockprice1 text, copyifnewstockprice2 text, copyifnewstockprice3 text,
  copyifnewstockprice4 text, copyifnewstockprice5 text, copyifchangestockcost text,
  copyifchangestockprice1 text, copyifchangestockprice2 text, copyifchangestockprice3 text,
  copyifchangestockprice4 text, copyifchangestockprice5 text);
CREATE TABLE acstockbarcode (acstockbarcodeid text PRIMARY KEY, accompanyid text, acstockid text,
  acstockuomid text, barcode text, createby text, createdate timestamp DEFAULT getdate(),
  editby text, editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0);
CREATE TABLE acstockbom (acstockbomid text PRIMARY KEY, accompanyid text, acstockid text,
  acstockuomid text, bomacstockid text, bomacstockuomid text, bomquantity numeric DEFAULT 0, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acstockposimage (accompanyid text, acstockid text, acstockuomid text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, imagedisplay bytea,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0,
  PRIMARY KEY (accompanyid, acstockid, acstockuomid));
CREATE TABLE acstockmatrixformat (acstockmatrixformatid text PRIMARY KEY,
  acstockmatrixformatdesc text, stockmatrixtype text, barcodematrixtype text, stockpattern text,
  barcodepattern text, stockdescription1pattern text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acstockmatrixm (acstockmatrixmid text PRIMARY KEY, documentdate timestamp,
  stockarticleno text, accompanyid text, refdocumentno text, documentremark text, extraremark1 text,
  extraremark2 text, extraremark3 text, extraremark4 text, documentnote text,
  acstockmatrixformatid text, acstockbrandid text, acstockgroupid text, acstockcategoryid text,
  acstockudgroup1id text, acstockudgroup2id text, acstockudgroup3id text, acstockuomid text,
  acstockuomidbaseid text, stockdescription1 text, isstockdescription1includebrand text,
  isstockdescription1includegroup text, isstockdescription1includecategory text,
  isstockdescription1includecolor text, isstockdescription1includesize text,
  isstockdescription1includeudgroup1 text, isstockdescription1includeudgroup2 text,
  isstockdescription1includeudgroup3 text, stockdescription2 text, stockuomrate numeric DEFAULT 0,
  stockcost numeric DEFAULT 0, stockprice1 numeric DEFAULT 0, stockprice2 numeric DEFAULT 0, stockprice3 numeric DEFAULT 0,
  stockprice4 numeric DEFAULT 0, stockprice5 numeric DEFAULT 0, stockgovernmenttaxrate numeric DEFAULT 0, accostingmethodid text,
  stockisnotallowdiscount text, stockisactive text, stockisopenprice text, stockisweightitem text,
  stockisautobom text, stockisconsignin text, stocknotes text, stockisbn text,
  pricesellalertlevelminvalue numeric DEFAULT 0, pricesellalertlevelmaxvalue numeric DEFAULT 0,
  pricepurchasealertlevelminvalue numeric DEFAULT 0, pricepurchasealertlevelmaxvalue numeric DEFAULT 0,
  quantityalertlevelonsell numeric DEFAULT 0, quantityalertlevelonpurchase numeric DEFAULT 0,
  quantityminimumlevel numeric DEFAULT 0, quantitymaximumlevel numeric DEFAULT 0, quantityreorderlevel numeric DEFAULT 0,
  quantityreoderdefaultvalue numeric DEFAULT 0, quantitynormallevel numeric DEFAULT 0,
  isenablepricesellalertlevelmin text, isenablepricesellalertlevelmax text,
  isenablepricepurchasealertlevelmin text, isenablepricepurchasealertlevelmax text,
  isenablequantityalertlevelonsell text, isenablequantityalertlevelonpurchase text,
  matrixbrandstockid text, matrixbrandbarcode text, matrixgroupstockid text,
  matrixgroupbarcode text, matrixcategorystockid text, matrixcategorybarcode text,
  matrixudgroup1stockid text, matrixudgroup1barcode text, matrixudgroup2stockid text,
  matrixudgroup2barcode text, matrixudgroup3stockid text, matrixudgroup3barcode text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0, actaxidsupply text, actaxidpurchase text, stockisgstinclusive text,
  isenableservicecharge text, acstockglpostingid text, stockreferencecost numeric DEFAULT 0,
  acstocktypeid text, stockprice2isgstinclusive text, stockprice3isgstinclusive text,
  stockprice4isgstinclusive text, stockprice5isgstinclusive text, isstocknotesaddtosales text,
  stockisopenquantity text, stockisserialnumber text);
CREATE TABLE acstockmatrixd (acstockmatrixdid text PRIMARY KEY, acstockmatrixmid text,
  accompanyid text, acstockid text, acstockuomid text, stockbarcode text, stockdescription1 text,
  acstockcolorid text, acstocksizeid text, stockarticleno text, isnewrecord text,
  isstockbarcodeexists text, isstockexists text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acstockmatrixcolor (acstockmatrixcolorid text PRIMARY KEY, acstockmatrixmid text,
  itemno numeric DEFAULT 0, itemdisplayseq numeric DEFAULT 0, acstockcolorid text, acstockcolordesc text,
  matrixcolorstockid text, matrixcolorbarcode text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acstockmatrixsize (acstockmatrixsizeid text PRIMARY KEY, acstockmatrixmid text,
  itemno numeric DEFAULT 0, itemdisplayseq numeric DEFAULT 0, acstocksizeid text, acstocksizedesc text,
  matrixsizestockid text, matrixsizebarcode text, createby text,
  createdate timestamp DEFAULT getdate(), editby text, editdate timestamp DEFAULT getdate(),
  stamp numeric DEFAULT 0);
CREATE TABLE acstockfixedcostas (acstockfixedcostasid text PRIMARY KEY, acstockfixedcostasdesc text,
  accompanyid text, acstockid text, acstockuomid text, effectivedate timestamp, effectivestockcost numeric DEFAULT 0,
  invaliddate timestamp, createby text, createdate timestamp DEFAULT getdate(), editby text,
  editdate timestamp DEFAULT getdate(), stamp numeric DEFAULT 0);

-- Helpers of the procedures below.
-- A number sent as text ('' for none), as the stock, barcode and BOM procedures receive theirs.
CREATE FUNCTION tonum(text) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$SELECT NULLIF(trim($1), '')::numeric$$;
-- The last sync date of a client socket's sync ID (1900-01-01 when it has none).
CREATE FUNCTION synclastdate(p_socketid text, p_syncid text) RETURNS timestamp LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT lastsyncdate FROM acclientsocketsubcompsyncas
                   WHERE acclientsocketsubcompid = p_socketid AND acclientsocketsubcompsyncid = p_syncid),
                  '1900-01-01') $$;
-- Whether a ...Select returns a row: every row unless IsUpdateOnly is 'Y', else the rows edited
-- after the last sync (and rows without an edit date).
CREATE FUNCTION syncwanted(p_editdate timestamp, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS boolean LANGUAGE sql IMMUTABLE AS $$
  SELECT p_isupdateonly IS DISTINCT FROM 'Y' OR p_editdate IS NULL OR p_editdate > coalesce(p_lastsyncdate, '-infinity') $$;

-- Registration (setup wizard): one sync row per member of the client's
-- SmartSyncControl.AcClientSocketSyncIDEnum, auto-run off, every 60 minutes, never synced.
CREATE FUNCTION pfgenacclientsocketsubcompsyncas(p_acclientsocketsubcompid text)
  RETURNS integer LANGUAGE sql AS $$
  INSERT INTO acclientsocketsubcompsyncas (acclientsocketsubcompid, acclientsocketsubcompsyncid)
  SELECT p_acclientsocketsubcompid, syncid FROM unnest(ARRAY[
    'POSCashCountType', 'POSDiscountReason', 'POSDiscountType', 'POSGHLCardType', 'POSMenu', 'POSModifier',
    'POSNews', 'POSPaymentType', 'Promotion', 'StockCompany', 'StockImage', 'POSUser', 'TimeAttendance',
    'StaffMeal', 'CashCount', 'CashInOut', 'CashSales', 'Member', 'ConfirmSales', 'Voucher',
    'ClientSocketScript', 'POSConfiguration', 'Salesman', 'Quotation', 'SalesOrder', 'DeliveryOrder',
    'DeliveryReturn', 'CustomerInvoice', 'PurchaseRequest', 'StockBrand', 'StockGroup', 'StockCategory',
    'StockColor', 'StockSize', 'StockUDGroup1', 'StockUDGroup2', 'StockUDGroup3', 'StockUOM', 'Company',
    'Location', 'AcTerm', 'AcArea', 'AcCusGroup', 'AcCusUDGroup', 'AcSalesmanGroup', 'AcSalesman',
    'AcCurrency', 'AcMemberEthnic', 'AcMemberIncome', 'AcMemberOccupation', 'Customer', 'StockBarcode',
    'AcSupGroup', 'AcSupUDGroup', 'Supplier', 'StockBOM', 'StockMatrix', 'POSPurHistorySource']) AS syncid
  ON CONFLICT DO NOTHING;
  SELECT 1 $$;

-- A sync panel's auto-run check box and minutes.
CREATE FUNCTION pfsetacclientsocketsubcompsyncassetting(p_acclientsocketid text, p_acclientsocketsyncid text,
    p_syncautoruninminute numeric, p_syncautorunenabled text)
  RETURNS integer LANGUAGE sql AS $$
  INSERT INTO acclientsocketsubcompsyncas (acclientsocketsubcompid, acclientsocketsubcompsyncid,
    syncautoruninminute, syncautorunenabled)
  VALUES (p_acclientsocketid, p_acclientsocketsyncid, p_syncautoruninminute, p_syncautorunenabled)
  ON CONFLICT (acclientsocketsubcompid, acclientsocketsubcompsyncid) DO UPDATE
    SET syncautoruninminute = excluded.syncautoruninminute, syncautorunenabled = excluded.syncautorunenabled;
  SELECT 1 $$;

-- One sync run: logged; a successful run moves the sync row's last sync date to the run's start.
CREATE FUNCTION pfsetacclientsocketsubcompsyncasprocesslog(p_acclientsocketid text, p_acclientsocketsyncid text,
    p_syncdate timestamp, p_syncstarttime timestamp, p_syncendtime timestamp, p_syncstatus text,
    p_synctriggermethod text, p_synclog text)
  RETURNS integer LANGUAGE sql AS $$
  INSERT INTO acclientsocketsubcompsyncasprocesslog VALUES (p_acclientsocketid, p_acclientsocketsyncid,
    p_syncdate, p_syncstarttime, p_syncendtime, p_syncstatus, p_synctriggermethod, p_synclog);
  UPDATE acclientsocketsubcompsyncas SET lastsyncdate = p_syncstarttime
  WHERE acclientsocketsubcompid = p_acclientsocketid AND acclientsocketsubcompsyncid = p_acclientsocketsyncid
    AND p_syncstatus = 'Success' AND p_syncstarttime IS NOT NULL;
  SELECT 1 $$;

-- Always one row, read by the client as Rows(0)("SyncDate").
CREATE FUNCTION pfgetacclientsocketsubcompsyncaslastsyncdatebyid(p_acclientsocketsubcompid text,
    p_acclientsocketsubcompsyncid text)
  RETURNS TABLE (syncdate timestamp) LANGUAGE sql AS $$
  SELECT synclastdate(p_acclientsocketsubcompid, p_acclientsocketsubcompsyncid) $$;

-- ...Select: the headquarters rows to copy (see syncwanted). ...AddNewUpdateExists: the branch row
-- with that key is replaced by the one sent (delete, then insert: every column is sent).
CREATE FUNCTION pfsyncimsacareaselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acarea LANGUAGE sql AS $$
  SELECT * FROM acarea WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacareaaddnewupdateexists(p_acareaid text, p_acareadesc text,
    p_createby text, p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acarea WHERE acareaid = p_acareaid;
  INSERT INTO acarea VALUES (p_acareaid, p_acareadesc, p_createby, p_createdate, p_editby,
    p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsaccurrencyselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF accurrency LANGUAGE sql AS $$
  SELECT * FROM accurrency WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsaccurrencyaddnewupdateexists(p_accurrencyid text, p_accurrencydesc text,
    p_currencysymbol text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric, p_currencyrate numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM accurrency WHERE accurrencyid = p_accurrencyid;
  INSERT INTO accurrency VALUES (p_accurrencyid, p_accurrencydesc, p_currencysymbol, p_createby,
    p_createdate, p_editby, p_editdate, p_stamp, p_currencyrate);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsaccusgroupselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF accusgroup LANGUAGE sql AS $$
  SELECT * FROM accusgroup WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsaccusgroupaddnewupdateexists(p_accusgroupid text, p_accusgroupdesc text,
    p_createby text, p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM accusgroup WHERE accusgroupid = p_accusgroupid;
  INSERT INTO accusgroup VALUES (p_accusgroupid, p_accusgroupdesc, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsaccusudgroupselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF accusudgroup LANGUAGE sql AS $$
  SELECT * FROM accusudgroup WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsaccusudgroupaddnewupdateexists(p_accusudgroupid text,
    p_accusudgroupdesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM accusudgroup WHERE accusudgroupid = p_accusudgroupid;
  INSERT INTO accusudgroup VALUES (p_accusudgroupid, p_accusudgroupdesc, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsaccustomerselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF accustomer LANGUAGE sql AS $$
  SELECT * FROM accustomer WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsaccustomeraddnewupdateexists(p_accustomerid text, p_accustomername text,
    p_actermid text, p_acareaid text, p_accusgroupid text, p_accusudgroupid text,
    p_billingaddress1 text, p_billingaddress2 text, p_billingaddress3 text, p_billingaddress4 text,
    p_billingtel1 text, p_billingtel2 text, p_billingfax1 text, p_billingfax2 text,
    p_billingpostalcode text, p_billingcontact1 text, p_billingcontact2 text, p_billingemail text,
    p_billinghomepage text, p_isactive text, p_notes text, p_createby text, p_createdate timestamp,
    p_editby text, p_editdate timestamp, p_stamp numeric, p_accustomernickname text,
    p_dateofbirth timestamp, p_ismember text, p_gender text, p_memberno text, p_mobileno text,
    p_identityno text, p_memberjoindate timestamp, p_memberexpiredate timestamp,
    p_membermarriagedate timestamp, p_acmemberethnicid text, p_acmemberincomeid text,
    p_acmemberoccupationid text, p_memberpointbalance numeric, p_memberpointaccumulated numeric,
    p_pricecode text, p_acsalesmanid text, p_accurrencyid text, p_isallowprintstatement text,
    p_isallowexceedcreditterm text, p_isallowexceedcreditlimit text, p_localcreditlimit numeric,
    p_localbalanceamount numeric, p_isgstregister text, p_gstregisternumber text,
    p_businessregisternumber text, p_actaxid text, p_isallowcreditsalesforpos text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM accustomer WHERE accustomerid = p_accustomerid;
  INSERT INTO accustomer VALUES (p_accustomerid, p_accustomername, p_actermid, p_acareaid,
    p_accusgroupid, p_accusudgroupid, p_billingaddress1, p_billingaddress2, p_billingaddress3,
    p_billingaddress4, p_billingtel1, p_billingtel2, p_billingfax1, p_billingfax2,
    p_billingpostalcode, p_billingcontact1, p_billingcontact2, p_billingemail, p_billinghomepage,
    p_isactive, p_notes, p_createby, p_createdate, p_editby, p_editdate, p_stamp,
    p_accustomernickname, p_dateofbirth, p_ismember, p_gender, p_memberno, p_mobileno, p_identityno,
    p_memberjoindate, p_memberexpiredate, p_membermarriagedate, p_acmemberethnicid,
    p_acmemberincomeid, p_acmemberoccupationid, p_memberpointbalance, p_memberpointaccumulated,
    p_pricecode, p_acsalesmanid, p_accurrencyid, p_isallowprintstatement, p_isallowexceedcreditterm,
    p_isallowexceedcreditlimit, p_localcreditlimit, p_localbalanceamount, p_isgstregister,
    p_gstregisternumber, p_businessregisternumber, p_actaxid, p_isallowcreditsalesforpos);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacmemberethnicselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acmemberethnic LANGUAGE sql AS $$
  SELECT * FROM acmemberethnic WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacmemberethnicaddnewupdateexists(p_acmemberethnicid text,
    p_acmemberethnicdesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acmemberethnic WHERE acmemberethnicid = p_acmemberethnicid;
  INSERT INTO acmemberethnic VALUES (p_acmemberethnicid, p_acmemberethnicdesc, p_createby,
    p_createdate, p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacmemberincomeselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acmemberincome LANGUAGE sql AS $$
  SELECT * FROM acmemberincome WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacmemberincomeaddnewupdateexists(p_acmemberincomeid text,
    p_acmemberincomedesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acmemberincome WHERE acmemberincomeid = p_acmemberincomeid;
  INSERT INTO acmemberincome VALUES (p_acmemberincomeid, p_acmemberincomedesc, p_createby,
    p_createdate, p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacmemberoccupationselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acmemberoccupation LANGUAGE sql AS $$
  SELECT * FROM acmemberoccupation WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacmemberoccupationaddnewupdateexists(p_acmemberoccupationid text,
    p_acmemberoccupationdesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acmemberoccupation WHERE acmemberoccupationid = p_acmemberoccupationid;
  INSERT INTO acmemberoccupation VALUES (p_acmemberoccupationid, p_acmemberoccupationdesc,
    p_createby, p_createdate, p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

-- Every row, whatever IsUpdateOnly says: the client empties the branch table and refills it
-- with the rows returned, so changed rows alone would drop the others.
CREATE FUNCTION pfsyncimsacpospurchasehistorysourceselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acpospurchasehistorysource LANGUAGE sql AS $$
  SELECT * FROM acpospurchasehistorysource WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacpospurchasehistorysourceaddnewupdateexists(
    p_acpospurchasehistorysourceid text, p_acpospurchasehistorysourcedesc text, p_databasename text,
    p_isactive text, p_createby text, p_createdate timestamp, p_editby text, p_editdate timestamp,
    p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acpospurchasehistorysource WHERE acpospurchasehistorysourceid = p_acpospurchasehistorysourceid;
  INSERT INTO acpospurchasehistorysource VALUES (p_acpospurchasehistorysourceid,
    p_acpospurchasehistorysourcedesc, p_databasename, p_isactive, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacsalesmanselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acsalesman LANGUAGE sql AS $$
  SELECT * FROM acsalesman WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacsalesmanaddnewupdateexists(p_acsalesmanid text, p_acsalesmanname text,
    p_acsalesmangroupid text, p_smphonenumber text, p_smemail text, p_smcountry text,
    p_smregion text, p_smcity text, p_smpostalcode text, p_smaddress text, p_smnotes text,
    p_createby text, p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric,
    p_active text, p_commissionpercentage numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acsalesman WHERE acsalesmanid = p_acsalesmanid;
  INSERT INTO acsalesman VALUES (p_acsalesmanid, p_acsalesmanname, p_acsalesmangroupid,
    p_smphonenumber, p_smemail, p_smcountry, p_smregion, p_smcity, p_smpostalcode, p_smaddress,
    p_smnotes, p_createby, p_createdate, p_editby, p_editdate, p_stamp, p_active,
    p_commissionpercentage);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacsalesmangroupselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acsalesmangroup LANGUAGE sql AS $$
  SELECT * FROM acsalesmangroup WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacsalesmangroupaddnewupdateexists(p_acsalesmangroupid text,
    p_acsalesmangroupdesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acsalesmangroup WHERE acsalesmangroupid = p_acsalesmangroupid;
  INSERT INTO acsalesmangroup VALUES (p_acsalesmangroupid, p_acsalesmangroupdesc, p_createby,
    p_createdate, p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacstockbrandselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acstockbrand LANGUAGE sql AS $$
  SELECT * FROM acstockbrand WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacstockbrandaddnewupdateexists(p_acstockbrandid text,
    p_acstockbranddesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric, p_matrixbrandstockid text, p_matrixbrandbarcode text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockbrand WHERE acstockbrandid = p_acstockbrandid;
  INSERT INTO acstockbrand VALUES (p_acstockbrandid, p_acstockbranddesc, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp, p_matrixbrandstockid, p_matrixbrandbarcode);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacstockcategoryselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acstockcategory LANGUAGE sql AS $$
  SELECT * FROM acstockcategory WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacstockcategoryaddnewupdateexists(p_acstockcategoryid text,
    p_acstockcategorydesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric, p_matrixcategorystockid text,
    p_matrixcategorybarcode text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockcategory WHERE acstockcategoryid = p_acstockcategoryid;
  INSERT INTO acstockcategory VALUES (p_acstockcategoryid, p_acstockcategorydesc, p_createby,
    p_createdate, p_editby, p_editdate, p_stamp, p_matrixcategorystockid, p_matrixcategorybarcode);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacstockcolorselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acstockcolor LANGUAGE sql AS $$
  SELECT * FROM acstockcolor WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacstockcoloraddnewupdateexists(p_acstockcolorid text,
    p_acstockcolordesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric, p_matrixcolorstockid text, p_matrixcolorbarcode text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockcolor WHERE acstockcolorid = p_acstockcolorid;
  INSERT INTO acstockcolor VALUES (p_acstockcolorid, p_acstockcolordesc, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp, p_matrixcolorstockid, p_matrixcolorbarcode);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacstockgroupselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acstockgroup LANGUAGE sql AS $$
  SELECT * FROM acstockgroup WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacstockgroupaddnewupdateexists(p_acstockgroupid text,
    p_acstockgroupdesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric, p_matrixgroupstockid text, p_matrixgroupbarcode text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockgroup WHERE acstockgroupid = p_acstockgroupid;
  INSERT INTO acstockgroup VALUES (p_acstockgroupid, p_acstockgroupdesc, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp, p_matrixgroupstockid, p_matrixgroupbarcode);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacstocksizeselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acstocksize LANGUAGE sql AS $$
  SELECT * FROM acstocksize WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacstocksizeaddnewupdateexists(p_acstocksizeid text, p_acstocksizedesc text,
    p_createby text, p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric,
    p_matrixsizestockid text, p_matrixsizebarcode text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstocksize WHERE acstocksizeid = p_acstocksizeid;
  INSERT INTO acstocksize VALUES (p_acstocksizeid, p_acstocksizedesc, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp, p_matrixsizestockid, p_matrixsizebarcode);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacstockudgroup1select(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acstockudgroup1 LANGUAGE sql AS $$
  SELECT * FROM acstockudgroup1 WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacstockudgroup1addnewupdateexists(p_acstockudgroup1id text,
    p_acstockudgroup1desc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric, p_matrixudgroup1stockid text,
    p_matrixudgroup1barcode text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockudgroup1 WHERE acstockudgroup1id = p_acstockudgroup1id;
  INSERT INTO acstockudgroup1 VALUES (p_acstockudgroup1id, p_acstockudgroup1desc, p_createby,
    p_createdate, p_editby, p_editdate, p_stamp, p_matrixudgroup1stockid, p_matrixudgroup1barcode);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacstockudgroup2select(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acstockudgroup2 LANGUAGE sql AS $$
  SELECT * FROM acstockudgroup2 WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacstockudgroup2addnewupdateexists(p_acstockudgroup2id text,
    p_acstockudgroup2desc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric, p_matrixudgroup2stockid text,
    p_matrixudgroup2barcode text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockudgroup2 WHERE acstockudgroup2id = p_acstockudgroup2id;
  INSERT INTO acstockudgroup2 VALUES (p_acstockudgroup2id, p_acstockudgroup2desc, p_createby,
    p_createdate, p_editby, p_editdate, p_stamp, p_matrixudgroup2stockid, p_matrixudgroup2barcode);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacstockudgroup3select(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acstockudgroup3 LANGUAGE sql AS $$
  SELECT * FROM acstockudgroup3 WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacstockudgroup3addnewupdateexists(p_acstockudgroup3id text,
    p_acstockudgroup3desc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric, p_matrixudgroup3stockid text,
    p_matrixudgroup3barcode text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockudgroup3 WHERE acstockudgroup3id = p_acstockudgroup3id;
  INSERT INTO acstockudgroup3 VALUES (p_acstockudgroup3id, p_acstockudgroup3desc, p_createby,
    p_createdate, p_editby, p_editdate, p_stamp, p_matrixudgroup3stockid, p_matrixudgroup3barcode);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacstockuomselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acstockuom LANGUAGE sql AS $$
  SELECT * FROM acstockuom WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacstockuomaddnewupdateexists(p_acstockuomid text, p_acstockuomdesc text,
    p_createby text, p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockuom WHERE acstockuomid = p_acstockuomid;
  INSERT INTO acstockuom VALUES (p_acstockuomid, p_acstockuomdesc, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacsupgroupselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acsupgroup LANGUAGE sql AS $$
  SELECT * FROM acsupgroup WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacsupgroupaddnewupdateexists(p_acsupgroupid text, p_acsupgroupdesc text,
    p_createby text, p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acsupgroup WHERE acsupgroupid = p_acsupgroupid;
  INSERT INTO acsupgroup VALUES (p_acsupgroupid, p_acsupgroupdesc, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacsupudgroupselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acsupudgroup LANGUAGE sql AS $$
  SELECT * FROM acsupudgroup WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacsupudgroupaddnewupdateexists(p_acsupudgroupid text,
    p_acsupudgroupdesc text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acsupudgroup WHERE acsupudgroupid = p_acsupudgroupid;
  INSERT INTO acsupudgroup VALUES (p_acsupudgroupid, p_acsupudgroupdesc, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsacsupplierselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acsupplier LANGUAGE sql AS $$
  SELECT * FROM acsupplier WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsacsupplieraddnewupdateexists(p_acsupplierid text, p_acsuppliername text,
    p_actermid text, p_accurrencyid text, p_acsupgroupid text, p_acsupudgroupid text,
    p_billingaddress1 text, p_billingaddress2 text, p_billingaddress3 text, p_billingaddress4 text,
    p_billingtel1 text, p_billingtel2 text, p_billingfax1 text, p_billingfax2 text,
    p_billingpostalcode text, p_billingcontact1 text, p_billingcontact2 text, p_billingemail text,
    p_billinghomepage text, p_isactive text, p_notes text, p_createby text, p_createdate timestamp,
    p_editby text, p_editdate timestamp, p_stamp numeric, p_isgstregister text,
    p_gstregisternumber text, p_isgstselfbilled text, p_gstselfbilledapprovalnumber text,
    p_businessregisternumber text, p_actaxid text, p_acsuppliernickname text,
    p_purchasepriceisgstinclusive text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acsupplier WHERE acsupplierid = p_acsupplierid;
  INSERT INTO acsupplier VALUES (p_acsupplierid, p_acsuppliername, p_actermid, p_accurrencyid,
    p_acsupgroupid, p_acsupudgroupid, p_billingaddress1, p_billingaddress2, p_billingaddress3,
    p_billingaddress4, p_billingtel1, p_billingtel2, p_billingfax1, p_billingfax2,
    p_billingpostalcode, p_billingcontact1, p_billingcontact2, p_billingemail, p_billinghomepage,
    p_isactive, p_notes, p_createby, p_createdate, p_editby, p_editdate, p_stamp, p_isgstregister,
    p_gstregisternumber, p_isgstselfbilled, p_gstselfbilledapprovalnumber, p_businessregisternumber,
    p_actaxid, p_acsuppliernickname, p_purchasepriceisgstinclusive);
  SELECT 1 $$;

CREATE FUNCTION pfsyncimsactermselect(p_acclientsocketid text, p_isupdateonly text, p_lastsyncdate timestamp)
  RETURNS SETOF acterm LANGUAGE sql AS $$
  SELECT * FROM acterm WHERE syncwanted(editdate, p_isupdateonly, p_lastsyncdate) $$;
CREATE FUNCTION pfsyncimsactermaddnewupdateexists(p_actermid text, p_actermdesc text,
    p_termdays numeric, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acterm WHERE actermid = p_actermid;
  INSERT INTO acterm VALUES (p_actermid, p_actermdesc, p_termdays, p_createby, p_createdate,
    p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

-- Stock data of one company. These selects take no last sync date: they use the one of the sync ID
-- the client logs the step under, and the headquarters company of the client socket.
CREATE FUNCTION pfsyncsubcompacstockcompanyselect(p_acclientsocketid text, p_sessionid text,
    p_accompanyid text, p_isupdateonly text)
  RETURNS SETOF acstockcompany LANGUAGE sql AS $$
  SELECT * FROM acstockcompany WHERE accompanyid = p_accompanyid
    AND syncwanted(editdate, p_isupdateonly, synclastdate(p_acclientsocketid, 'StockCompany')) $$;

CREATE FUNCTION pfsyncsubcompacstockbarcodeselect(p_acclientsocketid text, p_sessionid text,
    p_accompanyid text, p_isupdateonly text)
  RETURNS SETOF acstockbarcode LANGUAGE sql AS $$
  SELECT * FROM acstockbarcode WHERE accompanyid = p_accompanyid
    AND syncwanted(editdate, p_isupdateonly, synclastdate(p_acclientsocketid, 'StockBarcode')) $$;

-- The client replaces a stock's whole BOM with the lines returned, so a changed line brings all
-- the lines of its stock and UOM.
CREATE FUNCTION pfsyncsubcompacstockbomselect(p_acclientsocketid text, p_accompanyid text, p_isupdateonly text)
  RETURNS SETOF acstockbom LANGUAGE sql AS $$
  SELECT * FROM acstockbom b WHERE accompanyid = p_accompanyid
    AND syncwanted((SELECT max(editdate) FROM acstockbom c WHERE c.accompanyid = b.accompanyid
                      AND c.acstockid = b.acstockid AND c.acstockuomid = b.acstockuomid),
                   p_isupdateonly, synclastdate(p_acclientsocketid, 'StockBOM')) $$;

-- The client rewrites a matrix with its detail, colour and size rows, so a change in any of them
-- returns the matrix.
CREATE FUNCTION pfsyncsubcompacstockmatrixmselect(p_acclientsocketid text, p_accompanyid text, p_isupdateonly text)
  RETURNS SETOF acstockmatrixm LANGUAGE sql AS $$
  SELECT * FROM acstockmatrixm m WHERE accompanyid = p_accompanyid
    AND syncwanted(greatest(editdate,
          (SELECT max(editdate) FROM acstockmatrixd d WHERE d.acstockmatrixmid = m.acstockmatrixmid),
          (SELECT max(editdate) FROM acstockmatrixcolor c WHERE c.acstockmatrixmid = m.acstockmatrixmid),
          (SELECT max(editdate) FROM acstockmatrixsize s WHERE s.acstockmatrixmid = m.acstockmatrixmid)),
        p_isupdateonly, synclastdate(p_acclientsocketid, 'StockMatrix')) $$;

-- The stock copy sends 101 arguments, more than a PostgreSQL function takes (100), so the stand-in
-- passes a call with more than 100 arguments as one array, name(ARRAY[a1, ..., aN]::text[]).
-- a[n] is acstockcompany's n-th column (see its CREATE TABLE). The branch's copy options pick the
-- cost (a[8]) and prices 1-5 (a[10] to a[14]) that headquarters' row brings in: for a stock the
-- branch does not hold yet (no row for its company, stock and UOM) the CopyIfNew* flags a[90] to
-- a[95], else the CopyIfChange* flags a[96] to a[101]. Where a flag is not "Y", a new stock gets 0
-- and a held one keeps its own value.
CREATE FUNCTION pfsyncsubcompacstockcompanyaddnewupdateexists(a text[])
  RETURNS integer LANGUAGE sql AS $$
  WITH old AS (DELETE FROM acstockcompany WHERE acstockcompanyid = a[1]
      OR (accompanyid, acstockid, acstockuomid) = (a[2], a[3], a[4]) RETURNING *)
  INSERT INTO acstockcompany SELECT a[1], a[2], a[3], a[4], a[5], a[6], tonum(a[7]),
    CASE WHEN f[1] = 'Y' THEN tonum(a[8]) WHEN isnew THEN 0 ELSE o.stockcost END, tonum(a[9]),
    CASE WHEN f[2] = 'Y' THEN tonum(a[10]) WHEN isnew THEN 0 ELSE o.stockprice1 END,
    CASE WHEN f[3] = 'Y' THEN tonum(a[11]) WHEN isnew THEN 0 ELSE o.stockprice2 END,
    CASE WHEN f[4] = 'Y' THEN tonum(a[12]) WHEN isnew THEN 0 ELSE o.stockprice3 END,
    CASE WHEN f[5] = 'Y' THEN tonum(a[13]) WHEN isnew THEN 0 ELSE o.stockprice4 END,
    CASE WHEN f[6] = 'Y' THEN tonum(a[14]) WHEN isnew THEN 0 ELSE o.stockprice5 END, tonum(a[15]),
    a[16], a[17], a[18], a[19], a[20], a[21], a[22], a[23], a[24], a[25], a[26], a[27], a[28],
    a[29], a[30], a[31], a[32], a[33], a[34], a[35]::timestamp, a[36], a[37]::timestamp,
    tonum(a[38]), a[39], tonum(a[40]), tonum(a[41]), tonum(a[42]), tonum(a[43]), tonum(a[44]),
    tonum(a[45]), tonum(a[46]), tonum(a[47]), tonum(a[48]), tonum(a[49]), tonum(a[50]), a[51],
    a[52], a[53], a[54], a[55], a[56], a[57], a[58], a[59], a[60], a[61], a[62], a[63], a[64],
    a[65], a[66], a[67], a[68], a[69], a[70], tonum(a[71]), tonum(a[72]), tonum(a[73]),
    tonum(a[74]), tonum(a[75]), tonum(a[76]), tonum(a[77]), tonum(a[78]), tonum(a[79]),
    tonum(a[80]), tonum(a[81]), tonum(a[82]), tonum(a[83]), tonum(a[84]), tonum(a[85]),
    tonum(a[86]), tonum(a[87]), tonum(a[88]), a[89], a[90], a[91], a[92], a[93], a[94], a[95],
    a[96], a[97], a[98], a[99], a[100], a[101]
  FROM (VALUES (1)) n LEFT JOIN old o ON (o.accompanyid, o.acstockid, o.acstockuomid) = (a[2], a[3], a[4])
    CROSS JOIN LATERAL (SELECT o.acstockcompanyid IS NULL,
      CASE WHEN o.acstockcompanyid IS NULL THEN a[90:95] ELSE a[96:101] END) c(isnew, f);
  SELECT 1 $$;

CREATE FUNCTION pfsyncsubcompacstockbarcodeaddnewupdateexists(p_acstockbarcodeid text,
    p_accompanyid text, p_acstockid text, p_acstockuomid text, p_barcode text, p_createby text,
    p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockbarcode WHERE acstockbarcodeid = p_acstockbarcodeid;
  INSERT INTO acstockbarcode VALUES (p_acstockbarcodeid, p_accompanyid, p_acstockid, p_acstockuomid,
    p_barcode, p_createby, p_createdate, p_editby, p_editdate, tonum(p_stamp));
  SELECT 1 $$;

CREATE FUNCTION pfsyncsubcompacstockbomaddnewupdateexists(p_acstockbomid text, p_accompanyid text,
    p_acstockid text, p_acstockuomid text, p_bomacstockid text, p_bomacstockuomid text,
    p_bomquantity text, p_createby text, p_createdate timestamp, p_editby text,
    p_editdate timestamp, p_stamp text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockbom WHERE acstockbomid = p_acstockbomid;
  INSERT INTO acstockbom VALUES (p_acstockbomid, p_accompanyid, p_acstockid, p_acstockuomid,
    p_bomacstockid, p_bomacstockuomid, tonum(p_bomquantity), p_createby, p_createdate, p_editby,
    p_editdate, tonum(p_stamp));
  SELECT 1 $$;

CREATE FUNCTION pfsyncsubcompacstockposimageaddnewupdateexists(p_accompanyid text, p_acstockid text,
    p_acstockuomid text, p_createby text, p_createdate timestamp, p_editby text,
    p_imagedisplay bytea)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockposimage WHERE (accompanyid, acstockid, acstockuomid) = (p_accompanyid, p_acstockid, p_acstockuomid);
  INSERT INTO acstockposimage VALUES (p_accompanyid, p_acstockid, p_acstockuomid, p_createby,
    p_createdate, p_editby, p_imagedisplay);
  SELECT 1 $$;

CREATE FUNCTION pfsyncsubcompacstockmatrixformataddnewupdateexists(p_acstockmatrixformatid text,
    p_acstockmatrixformatdesc text, p_stockmatrixtype text, p_barcodematrixtype text,
    p_stockpattern text, p_barcodepattern text, p_stockdescription1pattern text, p_createby text,
    p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockmatrixformat WHERE acstockmatrixformatid = p_acstockmatrixformatid;
  INSERT INTO acstockmatrixformat VALUES (p_acstockmatrixformatid, p_acstockmatrixformatdesc,
    p_stockmatrixtype, p_barcodematrixtype, p_stockpattern, p_barcodepattern,
    p_stockdescription1pattern, p_createby, p_createdate, p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncsubcompacstockmatrixmaddnewupdateexists(p_acstockmatrixmid text,
    p_documentdate timestamp, p_stockarticleno text, p_accompanyid text, p_refdocumentno text,
    p_documentremark text, p_extraremark1 text, p_extraremark2 text, p_extraremark3 text,
    p_extraremark4 text, p_documentnote text, p_acstockmatrixformatid text, p_acstockbrandid text,
    p_acstockgroupid text, p_acstockcategoryid text, p_acstockudgroup1id text,
    p_acstockudgroup2id text, p_acstockudgroup3id text, p_acstockuomid text,
    p_acstockuomidbaseid text, p_stockdescription1 text, p_isstockdescription1includebrand text,
    p_isstockdescription1includegroup text, p_isstockdescription1includecategory text,
    p_isstockdescription1includecolor text, p_isstockdescription1includesize text,
    p_isstockdescription1includeudgroup1 text, p_isstockdescription1includeudgroup2 text,
    p_isstockdescription1includeudgroup3 text, p_stockdescription2 text, p_stockuomrate numeric,
    p_stockcost numeric, p_stockprice1 numeric, p_stockprice2 numeric, p_stockprice3 numeric,
    p_stockprice4 numeric, p_stockprice5 numeric, p_stockgovernmenttaxrate numeric,
    p_accostingmethodid text, p_stockisnotallowdiscount text, p_stockisactive text,
    p_stockisopenprice text, p_stockisweightitem text, p_stockisautobom text,
    p_stockisconsignin text, p_stocknotes text, p_stockisbn text,
    p_pricesellalertlevelminvalue numeric, p_pricesellalertlevelmaxvalue numeric,
    p_pricepurchasealertlevelminvalue numeric, p_pricepurchasealertlevelmaxvalue numeric,
    p_quantityalertlevelonsell numeric, p_quantityalertlevelonpurchase numeric,
    p_quantityminimumlevel numeric, p_quantitymaximumlevel numeric, p_quantityreorderlevel numeric,
    p_quantityreoderdefaultvalue numeric, p_quantitynormallevel numeric,
    p_isenablepricesellalertlevelmin text, p_isenablepricesellalertlevelmax text,
    p_isenablepricepurchasealertlevelmin text, p_isenablepricepurchasealertlevelmax text,
    p_isenablequantityalertlevelonsell text, p_isenablequantityalertlevelonpurchase text,
    p_matrixbrandstockid text, p_matrixbrandbarcode text, p_matrixgroupstockid text,
    p_matrixgroupbarcode text, p_matrixcategorystockid text, p_matrixcategorybarcode text,
    p_matrixudgroup1stockid text, p_matrixudgroup1barcode text, p_matrixudgroup2stockid text,
    p_matrixudgroup2barcode text, p_matrixudgroup3stockid text, p_matrixudgroup3barcode text,
    p_createby text, p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric,
    p_actaxidsupply text, p_actaxidpurchase text, p_stockisgstinclusive text,
    p_isenableservicecharge text, p_acstockglpostingid text, p_stockreferencecost numeric,
    p_acstocktypeid text, p_stockprice2isgstinclusive text, p_stockprice3isgstinclusive text,
    p_stockprice4isgstinclusive text, p_stockprice5isgstinclusive text,
    p_isstocknotesaddtosales text, p_stockisopenquantity text, p_stockisserialnumber text)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockmatrixm WHERE acstockmatrixmid = p_acstockmatrixmid;
  INSERT INTO acstockmatrixm VALUES (p_acstockmatrixmid, p_documentdate, p_stockarticleno,
    p_accompanyid, p_refdocumentno, p_documentremark, p_extraremark1, p_extraremark2,
    p_extraremark3, p_extraremark4, p_documentnote, p_acstockmatrixformatid, p_acstockbrandid,
    p_acstockgroupid, p_acstockcategoryid, p_acstockudgroup1id, p_acstockudgroup2id,
    p_acstockudgroup3id, p_acstockuomid, p_acstockuomidbaseid, p_stockdescription1,
    p_isstockdescription1includebrand, p_isstockdescription1includegroup,
    p_isstockdescription1includecategory, p_isstockdescription1includecolor,
    p_isstockdescription1includesize, p_isstockdescription1includeudgroup1,
    p_isstockdescription1includeudgroup2, p_isstockdescription1includeudgroup3, p_stockdescription2,
    p_stockuomrate, p_stockcost, p_stockprice1, p_stockprice2, p_stockprice3, p_stockprice4,
    p_stockprice5, p_stockgovernmenttaxrate, p_accostingmethodid, p_stockisnotallowdiscount,
    p_stockisactive, p_stockisopenprice, p_stockisweightitem, p_stockisautobom, p_stockisconsignin,
    p_stocknotes, p_stockisbn, p_pricesellalertlevelminvalue, p_pricesellalertlevelmaxvalue,
    p_pricepurchasealertlevelminvalue, p_pricepurchasealertlevelmaxvalue,
    p_quantityalertlevelonsell, p_quantityalertlevelonpurchase, p_quantityminimumlevel,
    p_quantitymaximumlevel, p_quantityreorderlevel, p_quantityreoderdefaultvalue,
    p_quantitynormallevel, p_isenablepricesellalertlevelmin, p_isenablepricesellalertlevelmax,
    p_isenablepricepurchasealertlevelmin, p_isenablepricepurchasealertlevelmax,
    p_isenablequantityalertlevelonsell, p_isenablequantityalertlevelonpurchase,
    p_matrixbrandstockid, p_matrixbrandbarcode, p_matrixgroupstockid, p_matrixgroupbarcode,
    p_matrixcategorystockid, p_matrixcategorybarcode, p_matrixudgroup1stockid,
    p_matrixudgroup1barcode, p_matrixudgroup2stockid, p_matrixudgroup2barcode,
    p_matrixudgroup3stockid, p_matrixudgroup3barcode, p_createby, p_createdate, p_editby,
    p_editdate, p_stamp, p_actaxidsupply, p_actaxidpurchase, p_stockisgstinclusive,
    p_isenableservicecharge, p_acstockglpostingid, p_stockreferencecost, p_acstocktypeid,
    p_stockprice2isgstinclusive, p_stockprice3isgstinclusive, p_stockprice4isgstinclusive,
    p_stockprice5isgstinclusive, p_isstocknotesaddtosales, p_stockisopenquantity,
    p_stockisserialnumber);
  SELECT 1 $$;

CREATE FUNCTION pfsyncsubcompacstockmatrixdaddnewupdateexists(p_acstockmatrixdid text,
    p_acstockmatrixmid text, p_accompanyid text, p_acstockid text, p_acstockuomid text,
    p_stockbarcode text, p_stockdescription1 text, p_acstockcolorid text, p_acstocksizeid text,
    p_stockarticleno text, p_isnewrecord text, p_isstockbarcodeexists text, p_isstockexists text,
    p_createby text, p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockmatrixd WHERE acstockmatrixdid = p_acstockmatrixdid;
  INSERT INTO acstockmatrixd VALUES (p_acstockmatrixdid, p_acstockmatrixmid, p_accompanyid,
    p_acstockid, p_acstockuomid, p_stockbarcode, p_stockdescription1, p_acstockcolorid,
    p_acstocksizeid, p_stockarticleno, p_isnewrecord, p_isstockbarcodeexists, p_isstockexists,
    p_createby, p_createdate, p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncsubcompacstockmatrixcoloraddnewupdateexists(p_acstockmatrixcolorid text,
    p_acstockmatrixmid text, p_itemno numeric, p_itemdisplayseq numeric, p_acstockcolorid text,
    p_acstockcolordesc text, p_matrixcolorstockid text, p_matrixcolorbarcode text, p_createby text,
    p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockmatrixcolor WHERE acstockmatrixcolorid = p_acstockmatrixcolorid;
  INSERT INTO acstockmatrixcolor VALUES (p_acstockmatrixcolorid, p_acstockmatrixmid, p_itemno,
    p_itemdisplayseq, p_acstockcolorid, p_acstockcolordesc, p_matrixcolorstockid,
    p_matrixcolorbarcode, p_createby, p_createdate, p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

CREATE FUNCTION pfsyncsubcompacstockmatrixsizeaddnewupdateexists(p_acstockmatrixsizeid text,
    p_acstockmatrixmid text, p_itemno numeric, p_itemdisplayseq numeric, p_acstocksizeid text,
    p_acstocksizedesc text, p_matrixsizestockid text, p_matrixsizebarcode text, p_createby text,
    p_createdate timestamp, p_editby text, p_editdate timestamp, p_stamp numeric)
  RETURNS integer LANGUAGE sql AS $$
  DELETE FROM acstockmatrixsize WHERE acstockmatrixsizeid = p_acstockmatrixsizeid;
  INSERT INTO acstockmatrixsize VALUES (p_acstockmatrixsizeid, p_acstockmatrixmid, p_itemno,
    p_itemdisplayseq, p_acstocksizeid, p_acstocksizedesc, p_matrixsizestockid, p_matrixsizebarcode,
    p_createby, p_createdate, p_editby, p_editdate, p_stamp);
  SELECT 1 $$;

-- A stock costed by FIXED COST gets its first fixed-cost row (the stock's cost, from its creation)
-- unless it has one already.
CREATE FUNCTION pfacstockfixedcostasaddnew(p_accompanyid text, p_acstockid text, p_acstockuomid text,
    p_acuserid text)
  RETURNS integer LANGUAGE sql AS $$
  INSERT INTO acstockfixedcostas (acstockfixedcostasid, acstockfixedcostasdesc, accompanyid, acstockid,
    acstockuomid, effectivedate, effectivestockcost, createby, editby)
  SELECT newid(), stockdescription1, accompanyid, acstockid, acstockuomid,
    date_trunc('day', coalesce(createdate, getdate())), stockcost, p_acuserid, p_acuserid
  FROM acstockcompany s
  WHERE (accompanyid, acstockid, acstockuomid) = (p_accompanyid, p_acstockid, p_acstockuomid)
    AND NOT EXISTS (SELECT 1 FROM acstockfixedcostas f WHERE (f.accompanyid, f.acstockid, f.acstockuomid)
                    = (p_accompanyid, p_acstockid, p_acstockuomid))
  LIMIT 1;
  SELECT 1 $$;

-- What a first run needs: the version row, the user admin (password admin as the client
-- encrypts it) and one company.
INSERT INTO acsystem VALUES ('2018.1', '0007', '2018.1 Build 0003');
INSERT INTO acuser VALUES ('admin', 'RDDSralo1Vk=');
INSERT INTO accompany VALUES ('HQ', 'Headquarters');
